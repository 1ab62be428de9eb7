''' <summary>Help > About: the program's name, version, copyright, company and description from My.Application.Info.</summary>
Public Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim applicationTitle As String = My.Application.Info.Title

        ' When the assembly has no Title, the caption falls back to the assembly name without any
        ' extension, so it never reads a bare "About ".
        If applicationTitle = "" Then applicationTitle = IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        Me.Text = "About " & applicationTitle
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = "Version " & My.Application.Info.Version.ToString()
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
