<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.txtLon = New System.Windows.Forms.TextBox
        Me.txtLat = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.zoom = New System.Windows.Forms.NumericUpDown
        Me.radius = New System.Windows.Forms.NumericUpDown
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.tileProvider = New System.Windows.Forms.ComboBox
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(3, 120)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(234, 24)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "delete old tiles"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(3, 146)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(234, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "update old tiles"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 16)
        Me.Label1.Text = "Tile provider:"
        '
        'DatePicker
        '
        Me.DatePicker.Location = New System.Drawing.Point(3, 70)
        Me.DatePicker.MinDate = New Date(2008, 1, 1, 0, 0, 0, 0)
        Me.DatePicker.Name = "DatePicker"
        Me.DatePicker.Size = New System.Drawing.Size(234, 22)
        Me.DatePicker.TabIndex = 0
        Me.DatePicker.Value = New Date(2008, 9, 22, 0, 0, 0, 0)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(202, 17)
        Me.Label2.Text = "Handle tiles last written to before:"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(3, 94)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(234, 24)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "get tile folder information"
        '
        'txtLon
        '
        Me.txtLon.Location = New System.Drawing.Point(126, 171)
        Me.txtLon.Name = "txtLon"
        Me.txtLon.Size = New System.Drawing.Size(64, 21)
        Me.txtLon.TabIndex = 5
        '
        'txtLat
        '
        Me.txtLat.Location = New System.Drawing.Point(30, 172)
        Me.txtLat.Name = "txtLat"
        Me.txtLat.Size = New System.Drawing.Size(64, 21)
        Me.txtLat.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(99, 174)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(30, 17)
        Me.Label10.Text = "Lon:"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 175)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 17)
        Me.Label9.Text = "Lat:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(141, 201)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 19)
        Me.Label5.Text = "Zoom:"
        '
        'zoom
        '
        Me.zoom.Location = New System.Drawing.Point(186, 197)
        Me.zoom.Maximum = New Decimal(New Integer() {18, 0, 0, 0})
        Me.zoom.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.zoom.Name = "zoom"
        Me.zoom.ReadOnly = True
        Me.zoom.Size = New System.Drawing.Size(50, 22)
        Me.zoom.TabIndex = 8
        Me.zoom.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'radius
        '
        Me.radius.Location = New System.Drawing.Point(78, 197)
        Me.radius.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.radius.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.radius.Name = "radius"
        Me.radius.Size = New System.Drawing.Size(58, 22)
        Me.radius.TabIndex = 7
        Me.radius.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(196, 171)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(41, 23)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "get"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 201)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 18)
        Me.Label4.Text = "Radian (km):"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.mnuQuit)
        '
        'tileProvider
        '
        Me.tileProvider.Location = New System.Drawing.Point(4, 21)
        Me.tileProvider.Name = "tileProvider"
        Me.tileProvider.Size = New System.Drawing.Size(233, 22)
        Me.tileProvider.TabIndex = 17
        '
        'mnuQuit
        '
        Me.mnuQuit.Text = "Quit"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.tileProvider)
        Me.Controls.Add(Me.radius)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.zoom)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtLon)
        Me.Controls.Add(Me.txtLat)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DatePicker)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "OSMtracker tile manager"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txtLon As System.Windows.Forms.TextBox
    Friend WithEvents txtLat As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents zoom As System.Windows.Forms.NumericUpDown
    Friend WithEvents radius As System.Windows.Forms.NumericUpDown
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents tileProvider As System.Windows.Forms.ComboBox
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem

End Class
