''' <summary>
''' The RS-485 bus table: one row per meter (Number, Address, Name, Active), kept in
''' My.Settings.RS485Bus as "Number,Address,Name,Active" strings. GetBusTable builds the table
''' MainForm works from; the dialog edits a copy of it and on Save writes it back and brings
''' MainForm's device combo and status bar up to date.
''' </summary>
Public Class BusSettingsDialog

    ' allGiDevices and myDeviceAddresses hold 65 meters.
    Private Const MaxDevices As Integer = 65

    ''' <summary>Number of rows marked active; counted by MainForm and by Save.</summary>
    Friend Shared ActiveDeviceNumber As Integer

    ''' <summary>
    ''' The bus table from My.Settings.RS485Bus, rows in Number order. Sets MainForm.TableExsist
    ''' to whether it holds any row.
    ''' </summary>
    Friend Shared Function GetBusTable() As DataTable
        Dim table As DataTable = ReadBusTable()

        MainForm.TableExsist = table.Rows.Count > 0
        Return table
    End Function

    Private Shared Function NewBusTable() As DataTable
        Dim table As New DataTable("RS485Bus")

        ' Number is Integer so "Number ASC" sorts numerically. Address and Active stay text: MainForm
        ' filters on Len(Address) and treats only Active "0" as absent.
        table.Columns.Add("Number", GetType(Integer))
        table.Columns.Add("Address", GetType(String))
        table.Columns.Add("Name", GetType(String))
        table.Columns.Add("Active", GetType(String))
        table.Columns("Name").DefaultValue = ""
        table.Columns("Active").DefaultValue = "1"
        table.PrimaryKey = New DataColumn() {table.Columns("Number")}
        Return table
    End Function

    Private Shared Function ReadBusTable() As DataTable
        Dim table As DataTable = NewBusTable()
        Dim sorted As DataTable = table.Clone()
        Dim number As Integer

        If My.Settings.RS485Bus IsNot Nothing Then
            For Each entry As String In My.Settings.RS485Bus
                Dim parts() As String = entry.Split(","c)
                If parts.Length >= 4 AndAlso Integer.TryParse(parts(0).Trim(), number) _
                   AndAlso table.Rows.Find(number) Is Nothing AndAlso table.Rows.Count < MaxDevices Then
                    ' The name is everything between the address and the last field.
                    table.Rows.Add(number, parts(1).Trim(), String.Join(",", parts, 2, parts.Length - 3).Trim(), parts(parts.Length - 1).Trim())
                End If
            Next
        End If
        ' MainForm maps row n to allGiDevices(n), and the combo index to the n-th row by Number,
        ' so the rows are kept in Number order.
        For Each row As DataRow In table.Select("", "Number ASC")
            sorted.ImportRow(row)
        Next
        Return sorted
    End Function

    ' The grid is filled unbound: Mono's DataGridView throws when its new row is committed to a DataTable.
    Private Sub BusSettingsDialog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        If Me.DataGridView1.Columns.Count = 0 Then
            For Each column As DataColumn In NewBusTable().Columns
                Me.DataGridView1.Columns.Add(column.ColumnName, column.ColumnName)
            Next
        End If
        Me.DataGridView1.Rows.Clear()
        For Each row As DataRow In ReadBusTable().Rows
            Me.DataGridView1.Rows.Add(row.ItemArray)
        Next
    End Sub

    Private Sub DataGridView1_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError
        MessageBox.Show(e.Exception.Message, Me.Text)
        e.ThrowException = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim table As DataTable = NewBusTable()
        Dim rows() As DataRow
        Dim number As Integer
        Dim address As String
        Dim active As String
        Dim entries As New System.Collections.Specialized.StringCollection()

        Me.DataGridView1.EndEdit()
        For Each gridRow As DataGridViewRow In Me.DataGridView1.Rows
            If Not gridRow.IsNewRow Then
                If Not Integer.TryParse(Convert.ToString(gridRow.Cells("Number").Value), number) OrElse table.Rows.Find(number) IsNot Nothing Then
                    MessageBox.Show("Each meter needs a Number of its own.", Me.Text)
                    Exit Sub
                End If
                table.Rows.Add(number, gridRow.Cells("Address").Value, gridRow.Cells("Name").Value, gridRow.Cells("Active").Value)
            End If
        Next
        rows = table.Select("", "Number ASC")

        If rows.Length = 0 OrElse rows.Length > MaxDevices Then
            MessageBox.Show("The bus table must hold 1 to " & MaxDevices & " meters.", Me.Text)
            Exit Sub
        End If
        For Each row As DataRow In rows
            number = If(IsDBNull(row("Number")), 0, CInt(row("Number")))
            address = row("Address").ToString()
            active = row("Active").ToString()
            If number < 1 OrElse number > MaxDevices Then
                MessageBox.Show("Number must be 1 to " & MaxDevices & ".", Me.Text)
                Exit Sub
            End If
            If address.Length <> 2 OrElse address = "00" Then
                MessageBox.Show("Meter " & number & ": the address must be two characters and not 00 (00 is the global address).", Me.Text)
                Exit Sub
            End If
            If active <> "0" AndAlso active <> "1" Then
                MessageBox.Show("Meter " & number & ": Active must be 1 (on the bus) or 0 (not).", Me.Text)
                Exit Sub
            End If
        Next

        For Each row As DataRow In rows
            ' A comma in the name would split the entry, so it is dropped.
            entries.Add(CStr(row("Number")) & "," & row("Address").ToString() & "," & _
                        row("Name").ToString().Replace(",", " ") & "," & row("Active").ToString())
        Next
        ' A new collection: Mono saves a collection changed in place as an empty value.
        My.Settings.RS485Bus = entries
        My.Settings.Save()

        UpdateMainForm()
        Me.DialogResult = DialogResult.OK
    End Sub

    ''' <summary>Brings MainForm's table, device flags, device combo and status bar up to date, as MainForm_Load does.</summary>
    Private Sub UpdateMainForm()
        Dim index As Integer = 0

        MainForm.RS485BusTable = GetBusTable()
        ActiveDeviceNumber = 0
        For Each row As DataRow In MainForm.RS485BusTable.Rows
            If row("Active").ToString() = "0" Then
                ComPorts.allGiDevices(index).PresentOnBus = False
            Else
                ActiveDeviceNumber = ActiveDeviceNumber + 1
                ComPorts.allGiDevices(index).PresentOnBus = True
                ComPorts.allGiDevices(index).RS845Address = row("Address").ToString()
            End If
            index = index + 1
        Next

        MainForm.ToolStripComboBox1.Items.Clear()
        MainForm.ToolStripStatusLabel8.Text = "Total Devices: " & MainForm.RS485BusTable.Rows.Count & "/" & ActiveDeviceNumber
        MainForm.DisplayDeviceAddresses()
        MainForm.ToolStripStatusLabel7.Text = "CD: " & (MainForm.ToolStripComboBox1.SelectedIndex + 1)
    End Sub

End Class
