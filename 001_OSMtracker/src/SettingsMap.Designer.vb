<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsMap
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.AutoDownload = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkDownloadTiles = New System.Windows.Forms.CheckBox()
        Me.chkPaintPOIs = New System.Windows.Forms.CheckBox()
        Me.chkDrawtrack = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.arrowsize = New System.Windows.Forms.ComboBox()
        Me.trackColorPreview = New System.Windows.Forms.LinkLabel()
        Me.waypointColorPreview = New System.Windows.Forms.LinkLabel()
        Me.lstTileProviders = New System.Windows.Forms.ListView()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.btnOK)
        Me.MainMenu1.MenuItems.Add(Me.MenuItem1)
        '
        'btnOK
        '
        Me.btnOK.Text = "OK"
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = False
        Me.MenuItem1.MenuItems.Add(Me.MenuItem2)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem5)
        Me.MenuItem1.Text = "TileProvider"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "New provider"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "Edit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "Delete"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "Leave list"
        '
        'AutoDownload
        '
        Me.AutoDownload.Items.Add("Do not auto. toggle ""Download Tiles""")
        Me.AutoDownload.Items.Add("Enable when GPRS is available")
        Me.AutoDownload.Items.Add("Enable w/ GPRS and w/o Roaming")
        Me.AutoDownload.Location = New System.Drawing.Point(3, 148)
        Me.AutoDownload.Name = "AutoDownload"
        Me.AutoDownload.Size = New System.Drawing.Size(161, 22)
        Me.AutoDownload.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(3, 96)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 22)
        Me.Label17.Text = "Waypoint color"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(3, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(66, 22)
        Me.Label16.Text = "Track color"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(3, 182)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(161, 17)
        Me.Label12.Text = "Tile providers"
        '
        'chkDownloadTiles
        '
        Me.chkDownloadTiles.Location = New System.Drawing.Point(3, 121)
        Me.chkDownloadTiles.Name = "chkDownloadTiles"
        Me.chkDownloadTiles.Size = New System.Drawing.Size(166, 21)
        Me.chkDownloadTiles.TabIndex = 5
        Me.chkDownloadTiles.Text = "Download Tiles Enabled ATM"
        '
        'chkPaintPOIs
        '
        Me.chkPaintPOIs.Location = New System.Drawing.Point(3, 27)
        Me.chkPaintPOIs.Name = "chkPaintPOIs"
        Me.chkPaintPOIs.Size = New System.Drawing.Size(144, 21)
        Me.chkPaintPOIs.TabIndex = 1
        Me.chkPaintPOIs.Text = "Paint POI Icons"
        '
        'chkDrawtrack
        '
        Me.chkDrawtrack.Location = New System.Drawing.Point(3, 3)
        Me.chkDrawtrack.Name = "chkDrawtrack"
        Me.chkDrawtrack.Size = New System.Drawing.Size(166, 18)
        Me.chkDrawtrack.TabIndex = 0
        Me.chkDrawtrack.Text = "Draw last track on map (slow)"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(3, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 20)
        Me.Label8.Text = "Arrow Size"
        '
        'arrowsize
        '
        Me.arrowsize.Items.Add("10")
        Me.arrowsize.Items.Add("11")
        Me.arrowsize.Items.Add("12")
        Me.arrowsize.Items.Add("13")
        Me.arrowsize.Items.Add("14")
        Me.arrowsize.Items.Add("15")
        Me.arrowsize.Items.Add("16")
        Me.arrowsize.Items.Add("17")
        Me.arrowsize.Items.Add("18")
        Me.arrowsize.Items.Add("19")
        Me.arrowsize.Items.Add("20")
        Me.arrowsize.Items.Add("21")
        Me.arrowsize.Items.Add("22")
        Me.arrowsize.Items.Add("23")
        Me.arrowsize.Items.Add("24")
        Me.arrowsize.Items.Add("25")
        Me.arrowsize.Items.Add("26")
        Me.arrowsize.Items.Add("27")
        Me.arrowsize.Items.Add("28")
        Me.arrowsize.Items.Add("29")
        Me.arrowsize.Items.Add("30")
        Me.arrowsize.Location = New System.Drawing.Point(75, 50)
        Me.arrowsize.Name = "arrowsize"
        Me.arrowsize.Size = New System.Drawing.Size(89, 21)
        Me.arrowsize.TabIndex = 2
        '
        'trackColorPreview
        '
        Me.trackColorPreview.ForeColor = System.Drawing.Color.Black
        Me.trackColorPreview.Location = New System.Drawing.Point(99, 74)
        Me.trackColorPreview.Name = "trackColorPreview"
        Me.trackColorPreview.Size = New System.Drawing.Size(65, 22)
        Me.trackColorPreview.TabIndex = 3
        Me.trackColorPreview.Text = "..."
        Me.trackColorPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'waypointColorPreview
        '
        Me.waypointColorPreview.ForeColor = System.Drawing.Color.Black
        Me.waypointColorPreview.Location = New System.Drawing.Point(99, 96)
        Me.waypointColorPreview.Name = "waypointColorPreview"
        Me.waypointColorPreview.Size = New System.Drawing.Size(65, 22)
        Me.waypointColorPreview.TabIndex = 4
        Me.waypointColorPreview.Text = "..."
        Me.waypointColorPreview.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lstTileProviders
        '
        Me.lstTileProviders.FullRowSelect = True
        Me.lstTileProviders.Location = New System.Drawing.Point(3, 204)
        Me.lstTileProviders.Name = "lstTileProviders"
        Me.lstTileProviders.Size = New System.Drawing.Size(161, 59)
        Me.lstTileProviders.TabIndex = 7
        Me.lstTileProviders.View = System.Windows.Forms.View.List
        '
        'SettingsMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 5)
        Me.ClientSize = New System.Drawing.Size(169, 180)
        Me.Controls.Add(Me.lstTileProviders)
        Me.Controls.Add(Me.waypointColorPreview)
        Me.Controls.Add(Me.trackColorPreview)
        Me.Controls.Add(Me.arrowsize)
        Me.Controls.Add(Me.AutoDownload)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.chkDownloadTiles)
        Me.Controls.Add(Me.chkPaintPOIs)
        Me.Controls.Add(Me.chkDrawtrack)
        Me.Controls.Add(Me.Label8)
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsMap"
        Me.Text = "Settings Map"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents AutoDownload As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkDownloadTiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkPaintPOIs As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawtrack As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents arrowsize As System.Windows.Forms.ComboBox
    Friend WithEvents trackColorPreview As System.Windows.Forms.LinkLabel
    Friend WithEvents waypointColorPreview As System.Windows.Forms.LinkLabel
    Friend WithEvents lstTileProviders As System.Windows.Forms.ListView
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
End Class
