Partial Class IVIExample
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.List1 = New System.Windows.Forms.ListBox
        Me.GetReadings = New System.Windows.Forms.Button
        Me.EndProg = New System.Windows.Forms.Button
        Me.label4 = New System.Windows.Forms.Label
        Me.lanaddr = New System.Windows.Forms.TextBox
        Me.usbaddr = New System.Windows.Forms.TextBox
        Me.gpibaddr = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.SelectIOType = New System.Windows.Forms.GroupBox
        Me.LANType = New System.Windows.Forms.RadioButton
        Me.USBType = New System.Windows.Forms.RadioButton
        Me.GPIBType = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.SelectIOType.SuspendLayout()
        Me.SuspendLayout()
        '
        'List1
        '
        Me.List1.Location = New System.Drawing.Point(8, 184)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(352, 173)
        Me.List1.TabIndex = 0
        '
        'GetReadings
        '
        Me.GetReadings.Location = New System.Drawing.Point(136, 144)
        Me.GetReadings.Name = "GetReadings"
        Me.GetReadings.Size = New System.Drawing.Size(96, 32)
        Me.GetReadings.TabIndex = 0
        Me.GetReadings.Text = "Get Readings"
        '
        'EndProg
        '
        Me.EndProg.Location = New System.Drawing.Point(136, 368)
        Me.EndProg.Name = "EndProg"
        Me.EndProg.Size = New System.Drawing.Size(96, 32)
        Me.EndProg.TabIndex = 1
        Me.EndProg.Text = "Exit"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(208, 104)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(152, 17)
        Me.label4.TabIndex = 35
        Me.label4.Text = "For LAN, use IP address"
        '
        'lanaddr
        '
        Me.lanaddr.Location = New System.Drawing.Point(112, 104)
        Me.lanaddr.Name = "lanaddr"
        Me.lanaddr.Size = New System.Drawing.Size(89, 20)
        Me.lanaddr.TabIndex = 31
        Me.lanaddr.Text = "xxx.xxx.xxx.xxx"
        '
        'usbaddr
        '
        Me.usbaddr.Location = New System.Drawing.Point(112, 80)
        Me.usbaddr.Name = "usbaddr"
        Me.usbaddr.Size = New System.Drawing.Size(89, 20)
        Me.usbaddr.TabIndex = 30
        Me.usbaddr.Text = "xxxxxxxxxx"
        '
        'gpibaddr
        '
        Me.gpibaddr.Location = New System.Drawing.Point(112, 56)
        Me.gpibaddr.Name = "gpibaddr"
        Me.gpibaddr.Size = New System.Drawing.Size(89, 20)
        Me.gpibaddr.TabIndex = 29
        Me.gpibaddr.Text = "GPIB0::9"
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(208, 80)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(152, 17)
        Me.label3.TabIndex = 34
        Me.label3.Text = "For USB, use Serial Number"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(208, 56)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(129, 17)
        Me.label2.TabIndex = 33
        Me.label2.Text = "For GPIB, use address"
        '
        'SelectIOType
        '
        Me.SelectIOType.Controls.Add(Me.LANType)
        Me.SelectIOType.Controls.Add(Me.USBType)
        Me.SelectIOType.Controls.Add(Me.GPIBType)
        Me.SelectIOType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SelectIOType.Location = New System.Drawing.Point(8, 40)
        Me.SelectIOType.Name = "SelectIOType"
        Me.SelectIOType.Size = New System.Drawing.Size(104, 88)
        Me.SelectIOType.TabIndex = 32
        Me.SelectIOType.TabStop = False
        Me.SelectIOType.Text = "Select I/O Type"
        '
        'LANType
        '
        Me.LANType.Location = New System.Drawing.Point(24, 64)
        Me.LANType.Name = "LANType"
        Me.LANType.Size = New System.Drawing.Size(57, 17)
        Me.LANType.TabIndex = 10
        Me.LANType.Text = "LAN"
        '
        'USBType
        '
        Me.USBType.Location = New System.Drawing.Point(24, 40)
        Me.USBType.Name = "USBType"
        Me.USBType.Size = New System.Drawing.Size(57, 17)
        Me.USBType.TabIndex = 9
        Me.USBType.Text = "USB"
        '
        'GPIBType
        '
        Me.GPIBType.Checked = True
        Me.GPIBType.Location = New System.Drawing.Point(24, 16)
        Me.GPIBType.Name = "GPIBType"
        Me.GPIBType.Size = New System.Drawing.Size(64, 17)
        Me.GPIBType.TabIndex = 8
        Me.GPIBType.TabStop = True
        Me.GPIBType.Text = "GPIB"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(54, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 32)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Select the I/O type and enter the appropriate data; then click on ""Get Readings"""
        '
        'IVIExample
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(368, 405)
        Me.Controls.Add(Me.label4)
        Me.Controls.Add(Me.lanaddr)
        Me.Controls.Add(Me.usbaddr)
        Me.Controls.Add(Me.gpibaddr)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.SelectIOType)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.EndProg)
        Me.Controls.Add(Me.GetReadings)
        Me.Controls.Add(Me.List1)
        Me.Name = "IVIExample"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IVI Example"
        Me.SelectIOType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents GetReadings As System.Windows.Forms.Button
    Friend WithEvents EndProg As System.Windows.Forms.Button
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents lanaddr As System.Windows.Forms.TextBox
    Friend WithEvents usbaddr As System.Windows.Forms.TextBox
    Friend WithEvents gpibaddr As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents SelectIOType As System.Windows.Forms.GroupBox
    Friend WithEvents LANType As System.Windows.Forms.RadioButton
    Friend WithEvents USBType As System.Windows.Forms.RadioButton
    Friend WithEvents GPIBType As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
