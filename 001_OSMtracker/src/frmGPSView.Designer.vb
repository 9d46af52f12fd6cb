<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGPSView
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
        Me.lblInfo4 = New System.Windows.Forms.Label
        Me.lblInfo3 = New System.Windows.Forms.Label
        Me.lblInfo2 = New System.Windows.Forms.Label
        Me.lblInfo1 = New System.Windows.Forms.Label
        Me.SpeedGraph = New OSMtracker.SpeedGraph
        Me.SuspendLayout()
        '
        'lblInfo4
        '
        Me.lblInfo4.BackColor = System.Drawing.Color.SlateGray
        Me.lblInfo4.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo4.ForeColor = System.Drawing.Color.White
        Me.lblInfo4.Location = New System.Drawing.Point(0, 48)
        Me.lblInfo4.Name = "lblInfo4"
        Me.lblInfo4.Size = New System.Drawing.Size(176, 16)
        '
        'lblInfo3
        '
        Me.lblInfo3.BackColor = System.Drawing.Color.SlateGray
        Me.lblInfo3.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo3.ForeColor = System.Drawing.Color.White
        Me.lblInfo3.Location = New System.Drawing.Point(0, 32)
        Me.lblInfo3.Name = "lblInfo3"
        Me.lblInfo3.Size = New System.Drawing.Size(176, 16)
        '
        'lblInfo2
        '
        Me.lblInfo2.BackColor = System.Drawing.Color.SlateGray
        Me.lblInfo2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo2.ForeColor = System.Drawing.Color.White
        Me.lblInfo2.Location = New System.Drawing.Point(0, 16)
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(176, 16)
        '
        'lblInfo1
        '
        Me.lblInfo1.BackColor = System.Drawing.Color.SlateGray
        Me.lblInfo1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo1.ForeColor = System.Drawing.Color.White
        Me.lblInfo1.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(176, 16)
        '
        'SpeedGraph
        '
        Me.SpeedGraph.BackColor = System.Drawing.Color.SlateGray
        Me.SpeedGraph.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SpeedGraph.Location = New System.Drawing.Point(0, 90)
        Me.SpeedGraph.Name = "SpeedGraph"
        Me.SpeedGraph.Size = New System.Drawing.Size(176, 130)
        Me.SpeedGraph.TabIndex = 0
        '
        'frmGPSView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(176, 220)
        Me.Controls.Add(Me.lblInfo4)
        Me.Controls.Add(Me.lblInfo3)
        Me.Controls.Add(Me.lblInfo2)
        Me.Controls.Add(Me.lblInfo1)
        Me.Controls.Add(Me.SpeedGraph)
        Me.Name = "frmGPSView"
        Me.Text = "OSMtracker GPS View"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpeedGraph As OSMtracker.SpeedGraph
    Friend WithEvents lblInfo4 As System.Windows.Forms.Label
    Friend WithEvents lblInfo3 As System.Windows.Forms.Label
    Friend WithEvents lblInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
End Class
