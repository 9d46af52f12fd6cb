<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorChooser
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.namedColorsComboBox = New System.Windows.Forms.ComboBox
        Me.rSlider = New System.Windows.Forms.TrackBar
        Me.colorPreview = New System.Windows.Forms.PictureBox
        Me.gSlider = New System.Windows.Forms.TrackBar
        Me.bSlider = New System.Windows.Forms.TrackBar
        Me.menuItem_OK = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.MenuItem1)
        Me.mainMenu1.MenuItems.Add(Me.menuItem_OK)
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "&Cancel"
        '
        'namedColorsComboBox
        '
        Me.namedColorsComboBox.Items.Add("Black")
        Me.namedColorsComboBox.Items.Add("DimGray")
        Me.namedColorsComboBox.Items.Add("Gray")
        Me.namedColorsComboBox.Items.Add("DarkGray")
        Me.namedColorsComboBox.Items.Add("Silver")
        Me.namedColorsComboBox.Items.Add("LightGray")
        Me.namedColorsComboBox.Items.Add("Gainsboro")
        Me.namedColorsComboBox.Items.Add("WhiteSmoke")
        Me.namedColorsComboBox.Items.Add("White")
        Me.namedColorsComboBox.Items.Add("RosyBrown")
        Me.namedColorsComboBox.Items.Add("IndianRed")
        Me.namedColorsComboBox.Items.Add("Brown")
        Me.namedColorsComboBox.Items.Add("Firebrick")
        Me.namedColorsComboBox.Items.Add("LightCoral")
        Me.namedColorsComboBox.Items.Add("Maroon")
        Me.namedColorsComboBox.Items.Add("DarkRed")
        Me.namedColorsComboBox.Items.Add("Red")
        Me.namedColorsComboBox.Items.Add("Snow")
        Me.namedColorsComboBox.Items.Add("MistyRose")
        Me.namedColorsComboBox.Items.Add("Salmon")
        Me.namedColorsComboBox.Items.Add("Tomato")
        Me.namedColorsComboBox.Items.Add("DarkSalmon")
        Me.namedColorsComboBox.Items.Add("Coral")
        Me.namedColorsComboBox.Items.Add("OrangeRed")
        Me.namedColorsComboBox.Items.Add("LightSalmon")
        Me.namedColorsComboBox.Items.Add("Sienna")
        Me.namedColorsComboBox.Items.Add("SeaShell")
        Me.namedColorsComboBox.Items.Add("SaddleBrown")
        Me.namedColorsComboBox.Items.Add("SandyBrown")
        Me.namedColorsComboBox.Items.Add("PeachPuff")
        Me.namedColorsComboBox.Items.Add("Peru")
        Me.namedColorsComboBox.Items.Add("Linen")
        Me.namedColorsComboBox.Items.Add("Bisque")
        Me.namedColorsComboBox.Items.Add("DarkOrange")
        Me.namedColorsComboBox.Items.Add("BurlyWood")
        Me.namedColorsComboBox.Items.Add("Tan")
        Me.namedColorsComboBox.Items.Add("AntiqueWhite")
        Me.namedColorsComboBox.Items.Add("NavajoWhite")
        Me.namedColorsComboBox.Items.Add("BlanchedAlmond")
        Me.namedColorsComboBox.Items.Add("PapayaWhip")
        Me.namedColorsComboBox.Items.Add("Orange")
        Me.namedColorsComboBox.Items.Add("Wheat")
        Me.namedColorsComboBox.Items.Add("OldLace")
        Me.namedColorsComboBox.Items.Add("FloralWhite")
        Me.namedColorsComboBox.Items.Add("DarkGoldenrod")
        Me.namedColorsComboBox.Items.Add("Cornsilk")
        Me.namedColorsComboBox.Items.Add("Gold")
        Me.namedColorsComboBox.Items.Add("Khaki")
        Me.namedColorsComboBox.Items.Add("LemonChiffon")
        Me.namedColorsComboBox.Items.Add("PaleGoldenrod")
        Me.namedColorsComboBox.Items.Add("DarkKhaki")
        Me.namedColorsComboBox.Items.Add("Beige")
        Me.namedColorsComboBox.Items.Add("Olive")
        Me.namedColorsComboBox.Items.Add("Yellow")
        Me.namedColorsComboBox.Items.Add("LightYellow")
        Me.namedColorsComboBox.Items.Add("Ivory")
        Me.namedColorsComboBox.Items.Add("OliveDrab")
        Me.namedColorsComboBox.Items.Add("YellowGreen")
        Me.namedColorsComboBox.Items.Add("DarkOliveGreen")
        Me.namedColorsComboBox.Items.Add("GreenYellow")
        Me.namedColorsComboBox.Items.Add("Chartreuse")
        Me.namedColorsComboBox.Items.Add("LawnGreen")
        Me.namedColorsComboBox.Items.Add("DarkSeaGreen")
        Me.namedColorsComboBox.Items.Add("ForestGreen")
        Me.namedColorsComboBox.Items.Add("LimeGreen")
        Me.namedColorsComboBox.Items.Add("PaleGreen")
        Me.namedColorsComboBox.Items.Add("DarkGreen")
        Me.namedColorsComboBox.Items.Add("Green")
        Me.namedColorsComboBox.Items.Add("Lime")
        Me.namedColorsComboBox.Items.Add("Honeydew")
        Me.namedColorsComboBox.Items.Add("SeaGreen")
        Me.namedColorsComboBox.Items.Add("MediumSeaGreen")
        Me.namedColorsComboBox.Items.Add("SpringGreen")
        Me.namedColorsComboBox.Items.Add("MintCream")
        Me.namedColorsComboBox.Items.Add("MediumSpringGreen")
        Me.namedColorsComboBox.Items.Add("MediumAquaMarine")
        Me.namedColorsComboBox.Items.Add("Turquoise")
        Me.namedColorsComboBox.Items.Add("LightSeaGreen")
        Me.namedColorsComboBox.Items.Add("MediumTurquoise")
        Me.namedColorsComboBox.Items.Add("DarkSlateGray")
        Me.namedColorsComboBox.Items.Add("PaleTurquoise")
        Me.namedColorsComboBox.Items.Add("Teal")
        Me.namedColorsComboBox.Items.Add("DarkCyan")
        Me.namedColorsComboBox.Items.Add("Aqua")
        Me.namedColorsComboBox.Items.Add("Cyan")
        Me.namedColorsComboBox.Items.Add("LightCyan")
        Me.namedColorsComboBox.Items.Add("Azure")
        Me.namedColorsComboBox.Items.Add("DarkTurquoise")
        Me.namedColorsComboBox.Items.Add("CadetBlue")
        Me.namedColorsComboBox.Items.Add("PowderBlue")
        Me.namedColorsComboBox.Items.Add("LightBlue")
        Me.namedColorsComboBox.Items.Add("DeepSkyBlue")
        Me.namedColorsComboBox.Items.Add("SkyBlue")
        Me.namedColorsComboBox.Items.Add("LightSkyBlue")
        Me.namedColorsComboBox.Items.Add("SteelBlue")
        Me.namedColorsComboBox.Items.Add("AliceBlue")
        Me.namedColorsComboBox.Items.Add("DodgerBlue")
        Me.namedColorsComboBox.Items.Add("SlateGray")
        Me.namedColorsComboBox.Items.Add("LightSlateGray")
        Me.namedColorsComboBox.Items.Add("LightSteelBlue")
        Me.namedColorsComboBox.Items.Add("CornflowerBlue")
        Me.namedColorsComboBox.Items.Add("RoyalBlue")
        Me.namedColorsComboBox.Items.Add("MidnightBlue")
        Me.namedColorsComboBox.Items.Add("Lavender")
        Me.namedColorsComboBox.Items.Add("Navy")
        Me.namedColorsComboBox.Items.Add("DarkBlue")
        Me.namedColorsComboBox.Items.Add("MediumBlue")
        Me.namedColorsComboBox.Items.Add("Blue")
        Me.namedColorsComboBox.Items.Add("GhostWhite")
        Me.namedColorsComboBox.Items.Add("SlateBlue")
        Me.namedColorsComboBox.Items.Add("DarkSlateBlue")
        Me.namedColorsComboBox.Items.Add("MediumSlateBlue")
        Me.namedColorsComboBox.Items.Add("MediumPurple")
        Me.namedColorsComboBox.Items.Add("BlueViolet")
        Me.namedColorsComboBox.Items.Add("Indigo")
        Me.namedColorsComboBox.Items.Add("DarkOrchid")
        Me.namedColorsComboBox.Items.Add("DarkViolet")
        Me.namedColorsComboBox.Items.Add("MediumOrchid")
        Me.namedColorsComboBox.Items.Add("Thistle")
        Me.namedColorsComboBox.Items.Add("Plum")
        Me.namedColorsComboBox.Items.Add("Violet")
        Me.namedColorsComboBox.Items.Add("Purple")
        Me.namedColorsComboBox.Items.Add("DarkMagenta")
        Me.namedColorsComboBox.Items.Add("Magenta")
        Me.namedColorsComboBox.Items.Add("Fuchsia")
        Me.namedColorsComboBox.Items.Add("Orchid")
        Me.namedColorsComboBox.Items.Add("MediumVioletRed")
        Me.namedColorsComboBox.Items.Add("DeepPink")
        Me.namedColorsComboBox.Items.Add("HotPink")
        Me.namedColorsComboBox.Items.Add("LavenderBlush")
        Me.namedColorsComboBox.Items.Add("PaleVioletRed")
        Me.namedColorsComboBox.Items.Add("Crimson")
        Me.namedColorsComboBox.Items.Add("Pink")
        Me.namedColorsComboBox.Items.Add("LightPink")
        Me.namedColorsComboBox.Location = New System.Drawing.Point(3, 3)
        Me.namedColorsComboBox.Name = "namedColorsComboBox"
        Me.namedColorsComboBox.Size = New System.Drawing.Size(234, 22)
        Me.namedColorsComboBox.TabIndex = 0
        '
        'rSlider
        '
        Me.rSlider.BackColor = System.Drawing.Color.Red
        Me.rSlider.Location = New System.Drawing.Point(3, 31)
        Me.rSlider.Maximum = 255
        Me.rSlider.Name = "rSlider"
        Me.rSlider.Size = New System.Drawing.Size(234, 26)
        Me.rSlider.TabIndex = 1
        Me.rSlider.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'colorPreview
        '
        Me.colorPreview.Location = New System.Drawing.Point(3, 127)
        Me.colorPreview.Name = "colorPreview"
        Me.colorPreview.Size = New System.Drawing.Size(234, 26)
        '
        'gSlider
        '
        Me.gSlider.BackColor = System.Drawing.Color.Lime
        Me.gSlider.Location = New System.Drawing.Point(3, 63)
        Me.gSlider.Maximum = 255
        Me.gSlider.Name = "gSlider"
        Me.gSlider.Size = New System.Drawing.Size(234, 26)
        Me.gSlider.TabIndex = 2
        Me.gSlider.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'bSlider
        '
        Me.bSlider.BackColor = System.Drawing.Color.Blue
        Me.bSlider.Location = New System.Drawing.Point(3, 95)
        Me.bSlider.Maximum = 255
        Me.bSlider.Name = "bSlider"
        Me.bSlider.Size = New System.Drawing.Size(234, 26)
        Me.bSlider.TabIndex = 3
        Me.bSlider.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'menuItem_OK
        '
        Me.menuItem_OK.Text = "OK"
        '
        'ColorChooser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.bSlider)
        Me.Controls.Add(Me.gSlider)
        Me.Controls.Add(Me.colorPreview)
        Me.Controls.Add(Me.rSlider)
        Me.Controls.Add(Me.namedColorsComboBox)
        Me.Menu = Me.mainMenu1
        Me.MinimizeBox = False
        Me.Name = "ColorChooser"
        Me.Text = "Pick color..."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents namedColorsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents rSlider As System.Windows.Forms.TrackBar
    Friend WithEvents colorPreview As System.Windows.Forms.PictureBox
    Friend WithEvents gSlider As System.Windows.Forms.TrackBar
    Friend WithEvents bSlider As System.Windows.Forms.TrackBar
    Friend WithEvents menuItem_OK As System.Windows.Forms.MenuItem
End Class
