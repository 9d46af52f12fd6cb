<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsGeneral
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
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.btnOK = New System.Windows.Forms.MenuItem()
        Me.chkPlaySoundOnFixChange = New System.Windows.Forms.CheckBox()
        Me.chkAutoPageOne = New System.Windows.Forms.CheckBox()
        Me.chkEnableSounds = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.measuringunits = New System.Windows.Forms.ComboBox()
        Me.lblStorageFolder = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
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
        'chkPlaySoundOnFixChange
        '
        Me.chkPlaySoundOnFixChange.Location = New System.Drawing.Point(3, 28)
        Me.chkPlaySoundOnFixChange.Name = "chkPlaySoundOnFixChange"
        Me.chkPlaySoundOnFixChange.Size = New System.Drawing.Size(150, 23)
        Me.chkPlaySoundOnFixChange.TabIndex = 1
        Me.chkPlaySoundOnFixChange.Text = "Play Sound On Fix Change"
        '
        'chkAutoPageOne
        '
        Me.chkAutoPageOne.Location = New System.Drawing.Point(3, 52)
        Me.chkAutoPageOne.Name = "chkAutoPageOne"
        Me.chkAutoPageOne.Size = New System.Drawing.Size(173, 23)
        Me.chkAutoPageOne.TabIndex = 2
        Me.chkAutoPageOne.Text = "Auto page advance after action"
        '
        'chkEnableSounds
        '
        Me.chkEnableSounds.Location = New System.Drawing.Point(3, 3)
        Me.chkEnableSounds.Name = "chkEnableSounds"
        Me.chkEnableSounds.Size = New System.Drawing.Size(112, 23)
        Me.chkEnableSounds.TabIndex = 0
        Me.chkEnableSounds.Text = "Enable Sounds"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(3, 78)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 20)
        Me.Label10.Text = "Measuring Units"
        '
        'measuringunits
        '
        Me.measuringunits.Items.Add("km/h")
        Me.measuringunits.Items.Add("mp/h")
        Me.measuringunits.Location = New System.Drawing.Point(3, 101)
        Me.measuringunits.Name = "measuringunits"
        Me.measuringunits.Size = New System.Drawing.Size(112, 22)
        Me.measuringunits.TabIndex = 3
        '
        'lblStorageFolder
        '
        Me.lblStorageFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStorageFolder.Location = New System.Drawing.Point(3, 146)
        Me.lblStorageFolder.Multiline = True
        Me.lblStorageFolder.Name = "lblStorageFolder"
        Me.lblStorageFolder.ReadOnly = True
        Me.lblStorageFolder.Size = New System.Drawing.Size(170, 22)
        Me.lblStorageFolder.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 17)
        Me.Label1.Text = "Data output folder"
        '
        'SettingsGeneral
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.lblStorageFolder)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.measuringunits)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.chkPlaySoundOnFixChange)
        Me.Controls.Add(Me.chkAutoPageOne)
        Me.Controls.Add(Me.chkEnableSounds)
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsGeneral"
        Me.Text = "General Settings"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents chkPlaySoundOnFixChange As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoPageOne As System.Windows.Forms.CheckBox
    Friend WithEvents chkEnableSounds As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents measuringunits As System.Windows.Forms.ComboBox
    Friend WithEvents lblStorageFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
