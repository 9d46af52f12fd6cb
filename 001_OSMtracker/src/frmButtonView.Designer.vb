<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmButtonView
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
        Me.ButtonPanel1 = New ButtonPanel
        Me.SuspendLayout()
        '
        'ButtonPanel1
        '
        Me.ButtonPanel1.BackColor = System.Drawing.Color.SlateGray
        Me.ButtonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPanel1.ForeColor = System.Drawing.Color.DarkGray
        Me.ButtonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.ButtonPanel1.Name = "ButtonPanel1"
        Me.ButtonPanel1.Size = New System.Drawing.Size(176, 220)
        Me.ButtonPanel1.TabIndex = 0
        Me.ButtonPanel1.Text = "ButtonPanel1"
        '
        'frmButtonView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(176, 220)
        Me.Controls.Add(Me.ButtonPanel1)
        Me.Name = "frmButtonView"
        Me.Text = "OSMtracker Button View"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonPanel1 As ButtonPanel
End Class
