Partial Class CopyFilePanel
    Inherits TaskPanelBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblSerialNumber = New System.Windows.Forms.Label()
        Me.lblModelNumber = New System.Windows.Forms.Label()
        Me.lblTagNumber = New System.Windows.Forms.Label()
        Me.lblFlowingFluid = New System.Windows.Forms.Label()
        Me.lblDeviceFunction = New System.Windows.Forms.Label()
        Me.lblMeterFullScale = New System.Windows.Forms.Label()
        Me.lblTPOption = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblAOut = New System.Windows.Forms.Label()
        Me.lblAnaloOutput = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblModeBus = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(6, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(388, 60)
        Me.DescriptionTextBox.Text = "General Device Information (read only)."
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(59, 261)
        Me.ExececuteMethodButton.Visible = False
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(267, 254)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblModeBus)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.lblAnaloOutput)
        Me.GroupBox2.Controls.Add(Me.lblAOut)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.lblTPOption)
        Me.GroupBox2.Controls.Add(Me.lblMeterFullScale)
        Me.GroupBox2.Controls.Add(Me.lblDeviceFunction)
        Me.GroupBox2.Controls.Add(Me.lblFlowingFluid)
        Me.GroupBox2.Controls.Add(Me.lblTagNumber)
        Me.GroupBox2.Controls.Add(Me.lblModelNumber)
        Me.GroupBox2.Controls.Add(Me.lblSerialNumber)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label7, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblSerialNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblModelNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTagNumber, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblFlowingFluid, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblDeviceFunction, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblMeterFullScale, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTPOption, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label8, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label9, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label10, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblAOut, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblAnaloOutput, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label11, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblModeBus, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Serial Number:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Model Number:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Analog Input:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(124, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "User Tag Name:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 190)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Valve Position:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 20)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Control Mode:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 214)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(136, 20)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Absolute Position:"
        '
        'lblSerialNumber
        '
        Me.lblSerialNumber.AutoSize = True
        Me.lblSerialNumber.BackColor = System.Drawing.Color.White
        Me.lblSerialNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSerialNumber.Location = New System.Drawing.Point(150, 58)
        Me.lblSerialNumber.Name = "lblSerialNumber"
        Me.lblSerialNumber.Size = New System.Drawing.Size(71, 22)
        Me.lblSerialNumber.TabIndex = 11
        Me.lblSerialNumber.Text = "**********"
        '
        'lblModelNumber
        '
        Me.lblModelNumber.AutoSize = True
        Me.lblModelNumber.BackColor = System.Drawing.Color.White
        Me.lblModelNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModelNumber.Location = New System.Drawing.Point(150, 84)
        Me.lblModelNumber.Name = "lblModelNumber"
        Me.lblModelNumber.Size = New System.Drawing.Size(71, 22)
        Me.lblModelNumber.TabIndex = 12
        Me.lblModelNumber.Text = "**********"
        '
        'lblTagNumber
        '
        Me.lblTagNumber.AutoSize = True
        Me.lblTagNumber.BackColor = System.Drawing.Color.White
        Me.lblTagNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTagNumber.Location = New System.Drawing.Point(150, 136)
        Me.lblTagNumber.Name = "lblTagNumber"
        Me.lblTagNumber.Size = New System.Drawing.Size(71, 22)
        Me.lblTagNumber.TabIndex = 13
        Me.lblTagNumber.Text = "**********"
        '
        'lblFlowingFluid
        '
        Me.lblFlowingFluid.AutoSize = True
        Me.lblFlowingFluid.BackColor = System.Drawing.Color.White
        Me.lblFlowingFluid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowingFluid.Location = New System.Drawing.Point(150, 160)
        Me.lblFlowingFluid.Name = "lblFlowingFluid"
        Me.lblFlowingFluid.Size = New System.Drawing.Size(71, 22)
        Me.lblFlowingFluid.TabIndex = 14
        Me.lblFlowingFluid.Text = "**********"
        '
        'lblDeviceFunction
        '
        Me.lblDeviceFunction.AutoSize = True
        Me.lblDeviceFunction.BackColor = System.Drawing.Color.White
        Me.lblDeviceFunction.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDeviceFunction.Location = New System.Drawing.Point(150, 190)
        Me.lblDeviceFunction.Name = "lblDeviceFunction"
        Me.lblDeviceFunction.Size = New System.Drawing.Size(71, 22)
        Me.lblDeviceFunction.TabIndex = 15
        Me.lblDeviceFunction.Text = "**********"
        '
        'lblMeterFullScale
        '
        Me.lblMeterFullScale.AutoSize = True
        Me.lblMeterFullScale.BackColor = System.Drawing.Color.White
        Me.lblMeterFullScale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMeterFullScale.Location = New System.Drawing.Point(150, 109)
        Me.lblMeterFullScale.Name = "lblMeterFullScale"
        Me.lblMeterFullScale.Size = New System.Drawing.Size(71, 22)
        Me.lblMeterFullScale.TabIndex = 16
        Me.lblMeterFullScale.Text = "**********"
        '
        'lblTPOption
        '
        Me.lblTPOption.AutoSize = True
        Me.lblTPOption.BackColor = System.Drawing.Color.White
        Me.lblTPOption.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTPOption.Location = New System.Drawing.Point(150, 214)
        Me.lblTPOption.Name = "lblTPOption"
        Me.lblTPOption.Size = New System.Drawing.Size(71, 22)
        Me.lblTPOption.TabIndex = 17
        Me.lblTPOption.Text = "**********"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(310, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 20)
        Me.Label8.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(231, 216)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 20)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "steps"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(234, 192)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(44, 20)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "%FS"
        '
        'lblAOut
        '
        Me.lblAOut.AutoSize = True
        Me.lblAOut.Location = New System.Drawing.Point(9, 240)
        Me.lblAOut.Name = "lblAOut"
        Me.lblAOut.Size = New System.Drawing.Size(124, 20)
        Me.lblAOut.TabIndex = 21
        Me.lblAOut.Text = "Status Register:"
        '
        'lblAnaloOutput
        '
        Me.lblAnaloOutput.AutoSize = True
        Me.lblAnaloOutput.BackColor = System.Drawing.Color.White
        Me.lblAnaloOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnaloOutput.Location = New System.Drawing.Point(150, 240)
        Me.lblAnaloOutput.Name = "lblAnaloOutput"
        Me.lblAnaloOutput.Size = New System.Drawing.Size(71, 22)
        Me.lblAnaloOutput.TabIndex = 23
        Me.lblAnaloOutput.Text = "**********"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 266)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 20)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "ModBus:"
        '
        'lblModeBus
        '
        Me.lblModeBus.AutoSize = True
        Me.lblModeBus.BackColor = System.Drawing.Color.White
        Me.lblModeBus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblModeBus.Location = New System.Drawing.Point(150, 266)
        Me.lblModeBus.Name = "lblModeBus"
        Me.lblModeBus.Size = New System.Drawing.Size(71, 22)
        Me.lblModeBus.TabIndex = 25
        Me.lblModeBus.Text = "**********"
        '
        'CopyFilePanel
        '
        Me.Name = "CopyFilePanel"
        Me.Size = New System.Drawing.Size(410, 448)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblTPOption As System.Windows.Forms.Label
    Friend WithEvents lblMeterFullScale As System.Windows.Forms.Label
    Friend WithEvents lblDeviceFunction As System.Windows.Forms.Label
    Friend WithEvents lblFlowingFluid As System.Windows.Forms.Label
    Friend WithEvents lblTagNumber As System.Windows.Forms.Label
    Friend WithEvents lblModelNumber As System.Windows.Forms.Label
    Friend WithEvents lblSerialNumber As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblAOut As System.Windows.Forms.Label
    Friend WithEvents lblAnaloOutput As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblModeBus As System.Windows.Forms.Label

End Class
