<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonEditorMain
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ButtonEditorMain))
        Me.txtButtonPath = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDelPage = New System.Windows.Forms.Button()
        Me.btnAddPage = New System.Windows.Forms.Button()
        Me.lstPages = New System.Windows.Forms.ListBox()
        Me.pageFrame = New System.Windows.Forms.GroupBox()
        Me.txtGotoPage = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSavePageTitle = New System.Windows.Forms.Button()
        Me.btnAddBtn = New System.Windows.Forms.Button()
        Me.cmbMissingButtons = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.hotkeys = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.hwbuttons = New System.Windows.Forms.ListBox()
        Me.GroupBox1.SuspendLayout()
        Me.pageFrame.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtButtonPath
        '
        Me.txtButtonPath.Location = New System.Drawing.Point(18, 12)
        Me.txtButtonPath.Name = "txtButtonPath"
        Me.txtButtonPath.Size = New System.Drawing.Size(330, 20)
        Me.txtButtonPath.TabIndex = 0
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(354, 11)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(29, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnDown)
        Me.GroupBox1.Controls.Add(Me.btnUp)
        Me.GroupBox1.Controls.Add(Me.btnDelPage)
        Me.GroupBox1.Controls.Add(Me.btnAddPage)
        Me.GroupBox1.Controls.Add(Me.lstPages)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(177, 399)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Available pages"
        '
        'btnDown
        '
        Me.btnDown.Enabled = False
        Me.btnDown.Location = New System.Drawing.Point(75, 366)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(54, 26)
        Me.btnDown.TabIndex = 7
        Me.btnDown.Text = "Down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        Me.btnUp.Enabled = False
        Me.btnUp.Location = New System.Drawing.Point(6, 366)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(54, 26)
        Me.btnUp.TabIndex = 6
        Me.btnUp.Text = "Up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDelPage
        '
        Me.btnDelPage.Enabled = False
        Me.btnDelPage.Location = New System.Drawing.Point(135, 51)
        Me.btnDelPage.Name = "btnDelPage"
        Me.btnDelPage.Size = New System.Drawing.Size(30, 26)
        Me.btnDelPage.TabIndex = 5
        Me.btnDelPage.Text = "-"
        Me.btnDelPage.UseVisualStyleBackColor = True
        '
        'btnAddPage
        '
        Me.btnAddPage.Location = New System.Drawing.Point(135, 19)
        Me.btnAddPage.Name = "btnAddPage"
        Me.btnAddPage.Size = New System.Drawing.Size(30, 26)
        Me.btnAddPage.TabIndex = 4
        Me.btnAddPage.Text = "+"
        Me.btnAddPage.UseVisualStyleBackColor = True
        '
        'lstPages
        '
        Me.lstPages.AllowDrop = True
        Me.lstPages.Font = New System.Drawing.Font("Lucida Console", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lstPages.FormattingEnabled = True
        Me.lstPages.Location = New System.Drawing.Point(6, 19)
        Me.lstPages.Name = "lstPages"
        Me.lstPages.Size = New System.Drawing.Size(123, 342)
        Me.lstPages.TabIndex = 3
        '
        'pageFrame
        '
        Me.pageFrame.Controls.Add(Me.txtGotoPage)
        Me.pageFrame.Controls.Add(Me.Label3)
        Me.pageFrame.Controls.Add(Me.btnSavePageTitle)
        Me.pageFrame.Controls.Add(Me.btnAddBtn)
        Me.pageFrame.Controls.Add(Me.cmbMissingButtons)
        Me.pageFrame.Controls.Add(Me.Label2)
        Me.pageFrame.Controls.Add(Me.txtTitle)
        Me.pageFrame.Controls.Add(Me.Label1)
        Me.pageFrame.Location = New System.Drawing.Point(195, 38)
        Me.pageFrame.Name = "pageFrame"
        Me.pageFrame.Size = New System.Drawing.Size(240, 129)
        Me.pageFrame.TabIndex = 5
        Me.pageFrame.TabStop = False
        Me.pageFrame.Text = "Page Info and Settings"
        Me.pageFrame.Visible = False
        '
        'txtGotoPage
        '
        Me.txtGotoPage.Location = New System.Drawing.Point(96, 70)
        Me.txtGotoPage.Name = "txtGotoPage"
        Me.txtGotoPage.Size = New System.Drawing.Size(83, 20)
        Me.txtGotoPage.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Go to after Click:"
        '
        'btnSavePageTitle
        '
        Me.btnSavePageTitle.Location = New System.Drawing.Point(185, 98)
        Me.btnSavePageTitle.Name = "btnSavePageTitle"
        Me.btnSavePageTitle.Size = New System.Drawing.Size(49, 20)
        Me.btnSavePageTitle.TabIndex = 5
        Me.btnSavePageTitle.Text = "Save"
        Me.btnSavePageTitle.UseVisualStyleBackColor = True
        '
        'btnAddBtn
        '
        Me.btnAddBtn.Enabled = False
        Me.btnAddBtn.Location = New System.Drawing.Point(185, 43)
        Me.btnAddBtn.Name = "btnAddBtn"
        Me.btnAddBtn.Size = New System.Drawing.Size(49, 21)
        Me.btnAddBtn.TabIndex = 4
        Me.btnAddBtn.Text = "Add"
        Me.btnAddBtn.UseVisualStyleBackColor = True
        '
        'cmbMissingButtons
        '
        Me.cmbMissingButtons.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMissingButtons.FormattingEnabled = True
        Me.cmbMissingButtons.Location = New System.Drawing.Point(97, 43)
        Me.cmbMissingButtons.Name = "cmbMissingButtons"
        Me.cmbMissingButtons.Size = New System.Drawing.Size(82, 21)
        Me.cmbMissingButtons.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Missing Buttons:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(96, 17)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(138, 20)
        Me.txtTitle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Title:"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(388, 11)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(47, 21)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(354, 411)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(90, 26)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "About..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'hotkeys
        '
        Me.hotkeys.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hotkeys.FormattingEnabled = True
        Me.hotkeys.ItemHeight = 14
        Me.hotkeys.Location = New System.Drawing.Point(195, 195)
        Me.hotkeys.Name = "hotkeys"
        Me.hotkeys.Size = New System.Drawing.Size(240, 88)
        Me.hotkeys.Sorted = True
        Me.hotkeys.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(192, 179)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Hotkeys overview:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(192, 285)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Hardwarebuttons overview:"
        '
        'hwbuttons
        '
        Me.hwbuttons.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hwbuttons.FormattingEnabled = True
        Me.hwbuttons.ItemHeight = 14
        Me.hwbuttons.Location = New System.Drawing.Point(195, 301)
        Me.hwbuttons.Name = "hwbuttons"
        Me.hwbuttons.Size = New System.Drawing.Size(240, 88)
        Me.hwbuttons.Sorted = True
        Me.hwbuttons.TabIndex = 10
        '
        'ButtonEditorMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 442)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.hwbuttons)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.hotkeys)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pageFrame)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtButtonPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "ButtonEditorMain"
        Me.Text = "OSMtracker Button Editor"
        Me.GroupBox1.ResumeLayout(False)
        Me.pageFrame.ResumeLayout(False)
        Me.pageFrame.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtButtonPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelPage As System.Windows.Forms.Button
    Friend WithEvents btnAddPage As System.Windows.Forms.Button
    Friend WithEvents lstPages As System.Windows.Forms.ListBox
    Friend WithEvents pageFrame As System.Windows.Forms.GroupBox
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnAddBtn As System.Windows.Forms.Button
    Friend WithEvents cmbMissingButtons As System.Windows.Forms.ComboBox
    Friend WithEvents btnSavePageTitle As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtGotoPage As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents hotkeys As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents hwbuttons As System.Windows.Forms.ListBox

End Class
