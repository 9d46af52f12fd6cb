<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileFolderSelectDialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.btnOK = New System.Windows.Forms.MenuItem
        Me.btnCancel = New System.Windows.Forms.MenuItem
        Me.lblPath = New System.Windows.Forms.Label
        Me.lstEntries = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.Add(Me.btnOK)
        Me.MainMenu1.MenuItems.Add(Me.btnCancel)
        '
        'btnOK
        '
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Text = "Cancel"
        '
        'lblPath
        '
        Me.lblPath.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblPath.Location = New System.Drawing.Point(0, 0)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(176, 32)
        '
        'lstEntries
        '
        Me.lstEntries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstEntries.Location = New System.Drawing.Point(0, 32)
        Me.lstEntries.Name = "lstEntries"
        Me.lstEntries.Size = New System.Drawing.Size(176, 148)
        Me.lstEntries.TabIndex = 0
        '
        'frmFileFolderSelectDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(176, 180)
        Me.Controls.Add(Me.lstEntries)
        Me.Controls.Add(Me.lblPath)
        Me.Menu = Me.MainMenu1
        Me.Name = "frmFileFolderSelectDialog"
        Me.Text = "Select folder"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents btnOK As System.Windows.Forms.MenuItem
    Friend WithEvents btnCancel As System.Windows.Forms.MenuItem
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents lstEntries As System.Windows.Forms.ListBox
End Class
