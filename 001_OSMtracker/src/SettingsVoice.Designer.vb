<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsVoice
    Inherits System.Windows.Forms.Form

    'Form  überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.btnOK = New System.Windows.Forms.MenuItem()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbBitsPerSample = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbSamplesPerSecond = New System.Windows.Forms.ComboBox()
        Me.chkReplayLast = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbMaxRecDuration = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.btnOK)
        '
        'btnOK
        '
        Me.btnOK.Text = "OK"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(3, 93)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(119, 14)
        Me.Label14.Text = "Bits per second"
        '
        'cmbBitsPerSample
        '
        Me.cmbBitsPerSample.Items.Add("8")
        Me.cmbBitsPerSample.Items.Add("16")
        Me.cmbBitsPerSample.Location = New System.Drawing.Point(3, 110)
        Me.cmbBitsPerSample.Name = "cmbBitsPerSample"
        Me.cmbBitsPerSample.Size = New System.Drawing.Size(170, 22)
        Me.cmbBitsPerSample.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(3, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 14)
        Me.Label13.Text = "Samples per second"
        '
        'cmbSamplesPerSecond
        '
        Me.cmbSamplesPerSecond.Items.Add("11025")
        Me.cmbSamplesPerSecond.Items.Add("22050")
        Me.cmbSamplesPerSecond.Items.Add("44100")
        Me.cmbSamplesPerSecond.Location = New System.Drawing.Point(3, 68)
        Me.cmbSamplesPerSecond.Name = "cmbSamplesPerSecond"
        Me.cmbSamplesPerSecond.Size = New System.Drawing.Size(170, 22)
        Me.cmbSamplesPerSecond.TabIndex = 1
        '
        'chkReplayLast
        '
        Me.chkReplayLast.Location = New System.Drawing.Point(3, 138)
        Me.chkReplayLast.Name = "chkReplayLast"
        Me.chkReplayLast.Size = New System.Drawing.Size(156, 22)
        Me.chkReplayLast.TabIndex = 3
        Me.chkReplayLast.Text = "Play recording after record"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 14)
        Me.Label6.Text = "Max. recording (seconds)"
        '
        'cmbMaxRecDuration
        '
        Me.cmbMaxRecDuration.Items.Add("1")
        Me.cmbMaxRecDuration.Items.Add("2")
        Me.cmbMaxRecDuration.Items.Add("3")
        Me.cmbMaxRecDuration.Items.Add("5")
        Me.cmbMaxRecDuration.Items.Add("10")
        Me.cmbMaxRecDuration.Items.Add("15")
        Me.cmbMaxRecDuration.Items.Add("20")
        Me.cmbMaxRecDuration.Items.Add("30")
        Me.cmbMaxRecDuration.Location = New System.Drawing.Point(3, 26)
        Me.cmbMaxRecDuration.Name = "cmbMaxRecDuration"
        Me.cmbMaxRecDuration.Size = New System.Drawing.Size(170, 22)
        Me.cmbMaxRecDuration.TabIndex = 0
        '
        'SettingsVoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbBitsPerSample)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbSamplesPerSecond)
        Me.Controls.Add(Me.chkReplayLast)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMaxRecDuration)
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsVoice"
        Me.Text = "Settings Voice"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbBitsPerSample As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbSamplesPerSecond As System.Windows.Forms.ComboBox
    Friend WithEvents chkReplayLast As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbMaxRecDuration As System.Windows.Forms.ComboBox
End Class
