<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingsMapTileProvider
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTileProviderName = New System.Windows.Forms.TextBox()
        Me.cmboServerURLs = New System.Windows.Forms.ComboBox()
        Me.lblTileServer = New System.Windows.Forms.Label()
        Me.lblTileStorageFolder = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.minzoom = New System.Windows.Forms.ComboBox()
        Me.maxzoom = New System.Windows.Forms.ComboBox()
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
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(108, 17)
        Me.Label7.Text = "Provider name"
        '
        'txtTileProviderName
        '
        Me.txtTileProviderName.Location = New System.Drawing.Point(3, 24)
        Me.txtTileProviderName.Name = "txtTileProviderName"
        Me.txtTileProviderName.Size = New System.Drawing.Size(160, 22)
        Me.txtTileProviderName.TabIndex = 0
        '
        'cmboServerURLs
        '
        Me.cmboServerURLs.Items.Add("http://tile.openstreetmap.org/mapnik/")
        Me.cmboServerURLs.Items.Add("http://server.tah.openstreetmap.org/Tiles/tile/")
        Me.cmboServerURLs.Items.Add("http://cycletiles.example/tiles/cycle/")
        Me.cmboServerURLs.Items.Add("http://tah.openstreetmap.org/Tiles/maplint/")
        Me.cmboServerURLs.Items.Add("http://tile.cloudmade.com/YOUR_API_KEY_1/1/256/")
        Me.cmboServerURLs.Items.Add("http://tile.cloudmade.com/YOUR_API_KEY_1/2/256/")
        Me.cmboServerURLs.Items.Add("http://tile.cloudmade.com/YOUR_API_KEY_1/3/256/")
        Me.cmboServerURLs.Items.Add("http://tile.cloudmade.com/YOUR_API_KEY_2/999/256/")
        Me.cmboServerURLs.Items.Add("http://tile.cloudmade.com/YOUR_API_KEY_2/3/256/")
        Me.cmboServerURLs.Location = New System.Drawing.Point(3, 119)
        Me.cmboServerURLs.Name = "cmboServerURLs"
        Me.cmboServerURLs.Size = New System.Drawing.Size(160, 22)
        Me.cmboServerURLs.TabIndex = 2
        '
        'lblTileServer
        '
        Me.lblTileServer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTileServer.Location = New System.Drawing.Point(3, 99)
        Me.lblTileServer.Name = "lblTileServer"
        Me.lblTileServer.Size = New System.Drawing.Size(144, 17)
        Me.lblTileServer.Text = "Tile Server"
        '
        'lblTileStorageFolder
        '
        Me.lblTileStorageFolder.Location = New System.Drawing.Point(3, 69)
        Me.lblTileStorageFolder.Multiline = True
        Me.lblTileStorageFolder.Name = "lblTileStorageFolder"
        Me.lblTileStorageFolder.ReadOnly = True
        Me.lblTileStorageFolder.Size = New System.Drawing.Size(160, 27)
        Me.lblTileStorageFolder.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(3, 49)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 17)
        Me.Label11.Text = "Tile folder"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(3, 169)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 20)
        Me.Label15.Text = "Max. Zoom"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(3, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 20)
        Me.Label3.Text = "Min. Zoom"
        '
        'minzoom
        '
        Me.minzoom.Location = New System.Drawing.Point(90, 147)
        Me.minzoom.Name = "minzoom"
        Me.minzoom.Size = New System.Drawing.Size(73, 17)
        Me.minzoom.TabIndex = 3
        '
        'maxzoom
        '
        Me.maxzoom.Location = New System.Drawing.Point(90, 169)
        Me.maxzoom.Name = "maxzoom"
        Me.maxzoom.Size = New System.Drawing.Size(73, 17)
        Me.maxzoom.TabIndex = 4
        '
        'SettingsMapTileProvider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 5)
        Me.ClientSize = New System.Drawing.Size(169, 180)
        Me.Controls.Add(Me.maxzoom)
        Me.Controls.Add(Me.minzoom)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTileProviderName)
        Me.Controls.Add(Me.cmboServerURLs)
        Me.Controls.Add(Me.lblTileServer)
        Me.Controls.Add(Me.lblTileStorageFolder)
        Me.Controls.Add(Me.Label11)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "SettingsMapTileProvider"
        Me.Text = "Tileprovider"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTileProviderName As System.Windows.Forms.TextBox
    Friend WithEvents cmboServerURLs As System.Windows.Forms.ComboBox
    Friend WithEvents lblTileServer As System.Windows.Forms.Label
    Friend WithEvents lblTileStorageFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents minzoom As System.Windows.Forms.ComboBox
    Friend WithEvents maxzoom As System.Windows.Forms.ComboBox
End Class
