<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuMap = New System.Windows.Forms.MenuItem
        Me.mnuButtons = New System.Windows.Forms.MenuItem
        Me.mnuGPS = New System.Windows.Forms.MenuItem
        Me.mnuSettings = New System.Windows.Forms.MenuItem
        Me.mnuGeneral = New System.Windows.Forms.MenuItem
        Me.mnuGPSSettings = New System.Windows.Forms.MenuItem
        Me.mnuLogging = New System.Windows.Forms.MenuItem
        Me.mnuMapSettings = New System.Windows.Forms.MenuItem
        Me.mnuVoice = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.TitleBar = New OSMtracker.PictureTitleBar
        Me.MapView = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuView)
        Me.MainMenu1.MenuItems.Add(Me.mnuSettings)
        Me.MainMenu1.MenuItems.Add(Me.mnuExit)
        Me.mnuView.MenuItems.Add(Me.mnuMap)
        Me.mnuView.MenuItems.Add(Me.mnuButtons)
        Me.mnuView.MenuItems.Add(Me.mnuGPS)
        Me.mnuView.Text = "View"
        Me.mnuMap.Text = "Map"
        Me.mnuButtons.Text = "Buttons"
        Me.mnuGPS.Text = "GPS"
        Me.mnuSettings.MenuItems.Add(Me.mnuGeneral)
        Me.mnuSettings.MenuItems.Add(Me.mnuGPSSettings)
        Me.mnuSettings.MenuItems.Add(Me.mnuLogging)
        Me.mnuSettings.MenuItems.Add(Me.mnuMapSettings)
        Me.mnuSettings.MenuItems.Add(Me.mnuVoice)
        Me.mnuSettings.Text = "Settings"
        Me.mnuGeneral.Text = "General"
        Me.mnuGPSSettings.Text = "GPS"
        Me.mnuLogging.Text = "Logging"
        Me.mnuMapSettings.Text = "Map"
        Me.mnuVoice.Text = "Voice"
        Me.mnuExit.Text = "Exit"
        '
        'TitleBar
        '
        Me.TitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.TitleBar.Name = "TitleBar"
        Me.TitleBar.Size = New System.Drawing.Size(320, 24)
        '
        'MapView
        '
        Me.MapView.BackColor = System.Drawing.Color.White
        Me.MapView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MapView.Name = "MapView"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(320, 240)
        Me.Controls.Add(Me.MapView)
        Me.Controls.Add(Me.TitleBar)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "OSMtracker"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMap As System.Windows.Forms.MenuItem
    Friend WithEvents mnuButtons As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGPS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGeneral As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGPSSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogging As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMapSettings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuVoice As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents TitleBar As OSMtracker.PictureTitleBar
    Friend WithEvents MapView As System.Windows.Forms.PictureBox
End Class
