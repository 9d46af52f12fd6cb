<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsLogging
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
        Me.chkGPXWithDoP = New System.Windows.Forms.CheckBox
        Me.chkTrackLogging = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbTrackLogInterval = New System.Windows.Forms.ComboBox
        Me.chkLogNMEA = New System.Windows.Forms.CheckBox
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.btnOK = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'chkGPXWithDoP
        '
        Me.chkGPXWithDoP.Location = New System.Drawing.Point(3, 52)
        Me.chkGPXWithDoP.Name = "chkGPXWithDoP"
        Me.chkGPXWithDoP.Size = New System.Drawing.Size(162, 20)
        Me.chkGPXWithDoP.TabIndex = 2
        Me.chkGPXWithDoP.Text = "Log dilution of precision"
        '
        'chkTrackLogging
        '
        Me.chkTrackLogging.Location = New System.Drawing.Point(3, 3)
        Me.chkTrackLogging.Name = "chkTrackLogging"
        Me.chkTrackLogging.Size = New System.Drawing.Size(134, 20)
        Me.chkTrackLogging.TabIndex = 0
        Me.chkTrackLogging.Text = "Enable track logging"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(3, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 18)
        Me.Label4.Text = "Interval"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(105, 26)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 20)
        Me.Label5.Text = "seconds"
        '
        'cmbTrackLogInterval
        '
        Me.cmbTrackLogInterval.Items.Add("0")
        Me.cmbTrackLogInterval.Items.Add("1")
        Me.cmbTrackLogInterval.Items.Add("2")
        Me.cmbTrackLogInterval.Items.Add("3")
        Me.cmbTrackLogInterval.Items.Add("4")
        Me.cmbTrackLogInterval.Items.Add("5")
        Me.cmbTrackLogInterval.Items.Add("6")
        Me.cmbTrackLogInterval.Items.Add("7")
        Me.cmbTrackLogInterval.Items.Add("8")
        Me.cmbTrackLogInterval.Items.Add("9")
        Me.cmbTrackLogInterval.Items.Add("10")
        Me.cmbTrackLogInterval.Items.Add("11")
        Me.cmbTrackLogInterval.Items.Add("12")
        Me.cmbTrackLogInterval.Items.Add("13")
        Me.cmbTrackLogInterval.Items.Add("14")
        Me.cmbTrackLogInterval.Items.Add("15")
        Me.cmbTrackLogInterval.Items.Add("20")
        Me.cmbTrackLogInterval.Items.Add("25")
        Me.cmbTrackLogInterval.Items.Add("30")
        Me.cmbTrackLogInterval.Items.Add("60")
        Me.cmbTrackLogInterval.Location = New System.Drawing.Point(53, 24)
        Me.cmbTrackLogInterval.Name = "cmbTrackLogInterval"
        Me.cmbTrackLogInterval.Size = New System.Drawing.Size(46, 22)
        Me.cmbTrackLogInterval.TabIndex = 1
        '
        'chkLogNMEA
        '
        Me.chkLogNMEA.Location = New System.Drawing.Point(3, 78)
        Me.chkLogNMEA.Name = "chkLogNMEA"
        Me.chkLogNMEA.Size = New System.Drawing.Size(126, 20)
        Me.chkLogNMEA.TabIndex = 3
        Me.chkLogNMEA.Text = "Log raw NMEA data"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.btnOK)
        '
        'btnOK
        '
        Me.btnOK.Text = "OK"
        '
        'SettingsLogging
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.chkGPXWithDoP)
        Me.Controls.Add(Me.chkTrackLogging)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbTrackLogInterval)
        Me.Controls.Add(Me.chkLogNMEA)
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsLogging"
        Me.Text = "Settings Logging"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkGPXWithDoP As System.Windows.Forms.CheckBox
    Friend WithEvents chkTrackLogging As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbTrackLogInterval As System.Windows.Forms.ComboBox
    Friend WithEvents chkLogNMEA As System.Windows.Forms.CheckBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
End Class
