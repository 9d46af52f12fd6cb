<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsGPS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.bluetooth = New System.Windows.Forms.CheckBox()
        Me.cmbComPorts = New System.Windows.Forms.ComboBox()
        Me.lblBaudrate = New System.Windows.Forms.Label()
        Me.cmbBaudrate = New System.Windows.Forms.ComboBox()
        Me.lblGPSport = New System.Windows.Forms.Label()
        Me.drivermodell = New System.Windows.Forms.ComboBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.btnOK = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'bluetooth
        '
        Me.bluetooth.Location = New System.Drawing.Point(0, 142)
        Me.bluetooth.Name = "bluetooth"
        Me.bluetooth.Size = New System.Drawing.Size(176, 22)
        Me.bluetooth.TabIndex = 3
        Me.bluetooth.Text = "Activate bluetooth automatically"
        '
        'cmbComPorts
        '
        Me.cmbComPorts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbComPorts.Location = New System.Drawing.Point(4, 73)
        Me.cmbComPorts.Name = "cmbComPorts"
        Me.cmbComPorts.Size = New System.Drawing.Size(169, 22)
        Me.cmbComPorts.TabIndex = 1
        '
        'lblBaudrate
        '
        Me.lblBaudrate.Location = New System.Drawing.Point(4, 98)
        Me.lblBaudrate.Name = "lblBaudrate"
        Me.lblBaudrate.Size = New System.Drawing.Size(56, 13)
        Me.lblBaudrate.Text = "Baudrate"
        '
        'cmbBaudrate
        '
        Me.cmbBaudrate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBaudrate.Items.Add("4800")
        Me.cmbBaudrate.Items.Add("9600")
        Me.cmbBaudrate.Items.Add("19200")
        Me.cmbBaudrate.Items.Add("38400")
        Me.cmbBaudrate.Items.Add("57600")
        Me.cmbBaudrate.Items.Add("115200")
        Me.cmbBaudrate.Items.Add("2400")
        Me.cmbBaudrate.Items.Add("1200")
        Me.cmbBaudrate.Location = New System.Drawing.Point(4, 114)
        Me.cmbBaudrate.Name = "cmbBaudrate"
        Me.cmbBaudrate.Size = New System.Drawing.Size(169, 22)
        Me.cmbBaudrate.TabIndex = 2
        '
        'lblGPSport
        '
        Me.lblGPSport.Location = New System.Drawing.Point(4, 54)
        Me.lblGPSport.Name = "lblGPSport"
        Me.lblGPSport.Size = New System.Drawing.Size(136, 16)
        Me.lblGPSport.Text = "GPS communication port"
        '
        'drivermodell
        '
        Me.drivermodell.Items.Add("Intermediate")
        Me.drivermodell.Items.Add("serial port")
        Me.drivermodell.Location = New System.Drawing.Point(4, 30)
        Me.drivermodell.Name = "drivermodell"
        Me.drivermodell.Size = New System.Drawing.Size(169, 21)
        Me.drivermodell.TabIndex = 0
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.btnOK)
        '
        'btnOK
        '
        Me.btnOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 16)
        Me.Label1.Text = "Driver modell:"
        '
        'SettingsGPS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.drivermodell)
        Me.Controls.Add(Me.bluetooth)
        Me.Controls.Add(Me.cmbComPorts)
        Me.Controls.Add(Me.lblBaudrate)
        Me.Controls.Add(Me.cmbBaudrate)
        Me.Controls.Add(Me.lblGPSport)
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsGPS"
        Me.Text = "Settings GPS"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bluetooth As System.Windows.Forms.CheckBox
    Friend WithEvents cmbComPorts As System.Windows.Forms.ComboBox
    Friend WithEvents lblBaudrate As System.Windows.Forms.Label
    Friend WithEvents cmbBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents lblGPSport As System.Windows.Forms.Label
    Friend WithEvents drivermodell As System.Windows.Forms.ComboBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
