<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditButton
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbTag = New System.Windows.Forms.ComboBox()
        Me.gbGotoPage = New System.Windows.Forms.GroupBox()
        Me.cmbGotoPage = New System.Windows.Forms.ComboBox()
        Me.gbExecPath = New System.Windows.Forms.GroupBox()
        Me.txtExecPath = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIconFilename = New System.Windows.Forms.TextBox()
        Me.cmbHardKey = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHotkey = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSound = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.hotkeyusedwarning = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.hwbtnusedwarning = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbGotoPage.SuspendLayout()
        Me.gbExecPath.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(277, 295)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(67, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(76, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(67, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(80, 3)
        Me.txtTitle.Multiline = True
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(86, 57)
        Me.txtTitle.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Tag:"
        '
        'cmbTag
        '
        Me.cmbTag.FormattingEnabled = True
        Me.cmbTag.Items.AddRange(New Object() {"__next", "__prev", "_synctime", "__downloadtiles", "__goto", "__settings", "__exit", "__zoomin", "__zoomout", "__centertocurrentposition", "__fullscreen", "_takepicture", "_voicerec", "__tracking", "_customtext", "__nexttileprovider", "__newgpx", "__newtrack", "__drawtrack", "__about", "__map", "__gps", "__waypoints", "__data", "__nexttab", "__prevtab", "__screenoff", "__loadbtnfile", "__exec"})
        Me.cmbTag.Location = New System.Drawing.Point(80, 66)
        Me.cmbTag.Name = "cmbTag"
        Me.cmbTag.Size = New System.Drawing.Size(86, 21)
        Me.cmbTag.TabIndex = 1
        '
        'gbGotoPage
        '
        Me.gbGotoPage.Controls.Add(Me.cmbGotoPage)
        Me.gbGotoPage.Location = New System.Drawing.Point(11, 223)
        Me.gbGotoPage.Name = "gbGotoPage"
        Me.gbGotoPage.Size = New System.Drawing.Size(145, 47)
        Me.gbGotoPage.TabIndex = 1
        Me.gbGotoPage.TabStop = False
        Me.gbGotoPage.Text = "GotoPage"
        Me.gbGotoPage.Visible = False
        '
        'cmbGotoPage
        '
        Me.cmbGotoPage.FormattingEnabled = True
        Me.cmbGotoPage.Location = New System.Drawing.Point(6, 19)
        Me.cmbGotoPage.Name = "cmbGotoPage"
        Me.cmbGotoPage.Size = New System.Drawing.Size(133, 21)
        Me.cmbGotoPage.TabIndex = 6
        '
        'gbExecPath
        '
        Me.gbExecPath.Controls.Add(Me.txtExecPath)
        Me.gbExecPath.Location = New System.Drawing.Point(11, 276)
        Me.gbExecPath.Name = "gbExecPath"
        Me.gbExecPath.Size = New System.Drawing.Size(145, 47)
        Me.gbExecPath.TabIndex = 2
        Me.gbExecPath.TabStop = False
        Me.gbExecPath.Text = "ExecPath"
        '
        'txtExecPath
        '
        Me.txtExecPath.Location = New System.Drawing.Point(6, 19)
        Me.txtExecPath.Name = "txtExecPath"
        Me.txtExecPath.Size = New System.Drawing.Size(133, 20)
        Me.txtExecPath.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Iconfile:"
        '
        'txtIconFilename
        '
        Me.txtIconFilename.Location = New System.Drawing.Point(80, 93)
        Me.txtIconFilename.Name = "txtIconFilename"
        Me.txtIconFilename.Size = New System.Drawing.Size(86, 20)
        Me.txtIconFilename.TabIndex = 2
        '
        'cmbHardKey
        '
        Me.cmbHardKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHardKey.FormattingEnabled = True
        Me.cmbHardKey.Items.AddRange(New Object() {""})
        Me.cmbHardKey.Location = New System.Drawing.Point(3, 3)
        Me.cmbHardKey.Name = "cmbHardKey"
        Me.cmbHardKey.Size = New System.Drawing.Size(85, 21)
        Me.cmbHardKey.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Hardwarebtn:"
        '
        'txtHotkey
        '
        Me.txtHotkey.Location = New System.Drawing.Point(3, 3)
        Me.txtHotkey.MaxLength = 1
        Me.txtHotkey.Name = "txtHotkey"
        Me.txtHotkey.Size = New System.Drawing.Size(23, 20)
        Me.txtHotkey.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 142)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Hotkey:"
        '
        'txtSound
        '
        Me.txtSound.Location = New System.Drawing.Point(80, 171)
        Me.txtSound.Name = "txtSound"
        Me.txtSound.Size = New System.Drawing.Size(86, 20)
        Me.txtSound.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 168)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(54, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Soundfile:"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtSound, 1, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.cmbTag, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtTitle, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtIconFilename, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel1, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 1, 3)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(11, 3)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 6
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(412, 199)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.hotkeyusedwarning)
        Me.Panel1.Controls.Add(Me.txtHotkey)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(77, 142)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(335, 26)
        Me.Panel1.TabIndex = 4
        '
        'hotkeyusedwarning
        '
        Me.hotkeyusedwarning.AutoSize = True
        Me.hotkeyusedwarning.Location = New System.Drawing.Point(32, 6)
        Me.hotkeyusedwarning.Name = "hotkeyusedwarning"
        Me.hotkeyusedwarning.Size = New System.Drawing.Size(0, 13)
        Me.hotkeyusedwarning.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.hwbtnusedwarning)
        Me.Panel2.Controls.Add(Me.cmbHardKey)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(77, 116)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(335, 26)
        Me.Panel2.TabIndex = 3
        '
        'hwbtnusedwarning
        '
        Me.hwbtnusedwarning.AutoSize = True
        Me.hwbtnusedwarning.Location = New System.Drawing.Point(145, 7)
        Me.hwbtnusedwarning.Name = "hwbtnusedwarning"
        Me.hwbtnusedwarning.Size = New System.Drawing.Size(0, 13)
        Me.hwbtnusedwarning.TabIndex = 17
        '
        'EditButton
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(435, 336)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.gbExecPath)
        Me.Controls.Add(Me.gbGotoPage)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditButton"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Button..."
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbGotoPage.ResumeLayout(False)
        Me.gbExecPath.ResumeLayout(False)
        Me.gbExecPath.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbTag As System.Windows.Forms.ComboBox
    Friend WithEvents gbGotoPage As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGotoPage As System.Windows.Forms.ComboBox
    Friend WithEvents gbExecPath As System.Windows.Forms.GroupBox
    Friend WithEvents txtExecPath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIconFilename As System.Windows.Forms.TextBox
    Friend WithEvents cmbHardKey As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtHotkey As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSound As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents hotkeyusedwarning As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents hwbtnusedwarning As System.Windows.Forms.Label
End Class
