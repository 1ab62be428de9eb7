' Host stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm (used by PGTCalibrationAsFound and
' DRC_Form). The Visual Basic PowerPacks are not available here, so this component gives only the members
' those forms use. Print prints an image of the form's client area through a PrintDocument when a printer
' is installed; otherwise (or when printing fails) it saves the image as PNG to PrintFileName, or to a file
' the user picks. On Mono Form.DrawToBitmap paints only the form's background, so the visible child
' controls are drawn into the image one by one.
' Its namespace also makes the "Imports Microsoft.VisualBasic.PowerPacks" lines resolvable.
Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Global.System.ComponentModel.Component

        Public Enum PrintOption
            ClientAreaOnly
        End Enum

        Private settings As New Global.System.Drawing.Printing.PrinterSettings

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As Global.System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property DocumentName() As String = "document"
        Public Property Form() As Global.System.Windows.Forms.Form
        Public Property PrintAction() As Global.System.Drawing.Printing.PrintAction = Global.System.Drawing.Printing.PrintAction.PrintToPrinter
        Public Property PrintFileName() As String

        Public Property PrinterSettings() As Global.System.Drawing.Printing.PrinterSettings
            Get
                Return settings
            End Get
            Set(ByVal value As Global.System.Drawing.Printing.PrinterSettings)
                If value Is Nothing Then value = New Global.System.Drawing.Printing.PrinterSettings
                settings = value
            End Set
        End Property

        Public Sub Print()
            If Form Is Nothing Then Throw New InvalidOperationException("PrintForm.Form is not set.")
            Print(Form, PrintOption.ClientAreaOnly)
        End Sub

        Public Sub Print(ByVal printedForm As Global.System.Windows.Forms.Form, ByVal printFormOption As PrintOption)
            Using image As Global.System.Drawing.Bitmap = ClientAreaImage(printedForm)
                If PrintAction = Global.System.Drawing.Printing.PrintAction.PrintToPrinter AndAlso PrinterInstalled() Then
                    Try
                        PrintImage(image)
                        Return
                    Catch ex As Global.System.Drawing.Printing.InvalidPrinterException
                        ' No usable printer after all: save the image instead.
                    End Try
                End If
                SaveImage(image)
            End Using
        End Sub

        Private Shared Function PrinterInstalled() As Boolean
            Try
                Return Global.System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub PrintImage(ByVal image As Global.System.Drawing.Bitmap)
            Using doc As New Global.System.Drawing.Printing.PrintDocument
                doc.DocumentName = DocumentName
                doc.PrinterSettings = PrinterSettings
                doc.DefaultPageSettings.Landscape = image.Width > image.Height
                AddHandler doc.PrintPage,
                    Sub(sender As Object, e As Global.System.Drawing.Printing.PrintPageEventArgs)
                        Dim area As Global.System.Drawing.Rectangle = e.MarginBounds
                        Dim scale As Double = Math.Min(1.0, Math.Min(area.Width / image.Width, area.Height / image.Height))
                        e.Graphics.DrawImage(image, area.Left, area.Top, CInt(image.Width * scale), CInt(image.Height * scale))
                        e.HasMorePages = False
                    End Sub
                doc.Print()
            End Using
        End Sub

        Private Sub SaveImage(ByVal image As Global.System.Drawing.Bitmap)
            Dim path As String = PrintFileName
            If String.IsNullOrEmpty(path) Then
                Using dialog As New Global.System.Windows.Forms.SaveFileDialog
                    dialog.Title = "No printer: save the form as an image"
                    dialog.Filter = "PNG image (*.png)|*.png"
                    dialog.DefaultExt = "png"
                    Dim name As String = If(String.IsNullOrEmpty(DocumentName), "form", DocumentName)
                    For Each c As Char In Global.System.IO.Path.GetInvalidFileNameChars()
                        name = name.Replace(c, "_"c)
                    Next
                    dialog.FileName = name & ".png"
                    If dialog.ShowDialog() <> Global.System.Windows.Forms.DialogResult.OK Then Return
                    path = dialog.FileName
                End Using
            End If
            image.Save(path, Global.System.Drawing.Imaging.ImageFormat.Png)
        End Sub

        ' The client area: the form's background, then each visible child drawn at its place.
        Private Shared Function ClientAreaImage(ByVal printedForm As Global.System.Windows.Forms.Form) As Global.System.Drawing.Bitmap
            Dim size As Global.System.Drawing.Size = printedForm.ClientSize
            Dim image As New Global.System.Drawing.Bitmap(Math.Max(1, size.Width), Math.Max(1, size.Height))
            Using g As Global.System.Drawing.Graphics = Global.System.Drawing.Graphics.FromImage(image)
                g.Clear(printedForm.BackColor)
                DrawChildren(g, printedForm, Global.System.Drawing.Point.Empty)
            End Using
            Return image
        End Function

        Private Shared Sub DrawChildren(ByVal g As Global.System.Drawing.Graphics, ByVal parent As Global.System.Windows.Forms.Control, ByVal origin As Global.System.Drawing.Point)
            ' Controls(0) is in front, so draw from the back.
            For i As Integer = parent.Controls.Count - 1 To 0 Step -1
                Dim child As Global.System.Windows.Forms.Control = parent.Controls(i)
                If Not child.Visible OrElse child.Width <= 0 OrElse child.Height <= 0 Then Continue For
                Dim place As New Global.System.Drawing.Point(origin.X + child.Left, origin.Y + child.Top)
                Try
                    Using part As New Global.System.Drawing.Bitmap(child.Width, child.Height)
                        child.DrawToBitmap(part, New Global.System.Drawing.Rectangle(0, 0, child.Width, child.Height))
                        g.DrawImage(part, place.X, place.Y, child.Width, child.Height)
                    End Using
                Catch ex As Exception
                    ' A control that cannot draw itself is left out of the image.
                End Try
                DrawChildren(g, child, place)
            Next
        End Sub
    End Class

End Namespace
