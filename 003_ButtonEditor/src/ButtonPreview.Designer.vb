<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ButtonPreview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ButtonPreview))
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.DisplayLandscape = New System.Windows.Forms.RadioButton
        Me.DisplayPortrait = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.DisplayNETBOOK = New System.Windows.Forms.RadioButton
        Me.DisplaySmartPhone = New System.Windows.Forms.RadioButton
        Me.DisplaySQVGA = New System.Windows.Forms.RadioButton
        Me.DisplayQVGA = New System.Windows.Forms.RadioButton
        Me.DisplayVGA = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonPanel1 = New ButtonEditor.ButtonPanel
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(158, 301)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox1.TabIndex = 21
        Me.CheckBox1.Text = "GPS fixed"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DisplayLandscape)
        Me.GroupBox2.Controls.Add(Me.DisplayPortrait)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(225, 47)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display orientation"
        '
        'DisplayLandscape
        '
        Me.DisplayLandscape.AutoSize = True
        Me.DisplayLandscape.Checked = True
        Me.DisplayLandscape.Location = New System.Drawing.Point(70, 19)
        Me.DisplayLandscape.Name = "DisplayLandscape"
        Me.DisplayLandscape.Size = New System.Drawing.Size(78, 17)
        Me.DisplayLandscape.TabIndex = 22
        Me.DisplayLandscape.TabStop = True
        Me.DisplayLandscape.Text = "Landscape"
        Me.DisplayLandscape.UseVisualStyleBackColor = True
        '
        'DisplayPortrait
        '
        Me.DisplayPortrait.AutoSize = True
        Me.DisplayPortrait.Location = New System.Drawing.Point(6, 19)
        Me.DisplayPortrait.Name = "DisplayPortrait"
        Me.DisplayPortrait.Size = New System.Drawing.Size(58, 17)
        Me.DisplayPortrait.TabIndex = 21
        Me.DisplayPortrait.Text = "Portrait"
        Me.DisplayPortrait.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(225, 135)
        Me.GroupBox3.TabIndex = 22
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Display resolution"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplayNETBOOK, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplaySmartPhone, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplaySQVGA, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplayQVGA, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.DisplayVGA, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(219, 116)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'DisplayNETBOOK
        '
        Me.DisplayNETBOOK.AutoSize = True
        Me.DisplayNETBOOK.Location = New System.Drawing.Point(3, 95)
        Me.DisplayNETBOOK.Name = "DisplayNETBOOK"
        Me.DisplayNETBOOK.Size = New System.Drawing.Size(133, 17)
        Me.DisplayNETBOOK.TabIndex = 27
        Me.DisplayNETBOOK.Text = "NETBOOK (1024x600)"
        Me.DisplayNETBOOK.UseVisualStyleBackColor = True
        '
        'DisplaySmartPhone
        '
        Me.DisplaySmartPhone.AutoSize = True
        Me.DisplaySmartPhone.Location = New System.Drawing.Point(3, 3)
        Me.DisplaySmartPhone.Name = "DisplaySmartPhone"
        Me.DisplaySmartPhone.Size = New System.Drawing.Size(133, 17)
        Me.DisplaySmartPhone.TabIndex = 23
        Me.DisplaySmartPhone.Tag = ""
        Me.DisplaySmartPhone.Text = "SmartPhone (176x220)"
        Me.DisplaySmartPhone.UseVisualStyleBackColor = True
        '
        'DisplaySQVGA
        '
        Me.DisplaySQVGA.AutoSize = True
        Me.DisplaySQVGA.Location = New System.Drawing.Point(3, 72)
        Me.DisplaySQVGA.Name = "DisplaySQVGA"
        Me.DisplaySQVGA.Size = New System.Drawing.Size(112, 17)
        Me.DisplaySQVGA.TabIndex = 26
        Me.DisplaySQVGA.Text = "SQVGA (240x240)"
        Me.DisplaySQVGA.UseVisualStyleBackColor = True
        '
        'DisplayQVGA
        '
        Me.DisplayQVGA.AutoSize = True
        Me.DisplayQVGA.Checked = True
        Me.DisplayQVGA.Location = New System.Drawing.Point(3, 26)
        Me.DisplayQVGA.Name = "DisplayQVGA"
        Me.DisplayQVGA.Size = New System.Drawing.Size(105, 17)
        Me.DisplayQVGA.TabIndex = 24
        Me.DisplayQVGA.TabStop = True
        Me.DisplayQVGA.Text = "QVGA (320x240)"
        Me.DisplayQVGA.UseVisualStyleBackColor = True
        '
        'DisplayVGA
        '
        Me.DisplayVGA.AutoSize = True
        Me.DisplayVGA.Location = New System.Drawing.Point(3, 49)
        Me.DisplayVGA.Name = "DisplayVGA"
        Me.DisplayVGA.Size = New System.Drawing.Size(97, 17)
        Me.DisplayVGA.TabIndex = 25
        Me.DisplayVGA.Text = "VGA (640x480)"
        Me.DisplayVGA.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(237, 324)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device settings"
        '
        'ButtonPanel1
        '
        Me.ButtonPanel1.BackColor = System.Drawing.Color.SlateGray
        Me.ButtonPanel1.Location = New System.Drawing.Point(251, 12)
        Me.ButtonPanel1.Name = "ButtonPanel1"
        Me.ButtonPanel1.Size = New System.Drawing.Size(320, 240)
        Me.ButtonPanel1.TabIndex = 12
        Me.ButtonPanel1.TabStop = False
        Me.ButtonPanel1.Text = "ButtonPanel1"
        '
        'ButtonPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(497, 337)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ButtonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ButtonPreview"
        Me.Text = "ButtonPreview"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonPanel1 As ButtonPanel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DisplayLandscape As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayPortrait As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DisplayNETBOOK As System.Windows.Forms.RadioButton
    Friend WithEvents DisplaySmartPhone As System.Windows.Forms.RadioButton
    Friend WithEvents DisplaySQVGA As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayQVGA As System.Windows.Forms.RadioButton
    Friend WithEvents DisplayVGA As System.Windows.Forms.RadioButton
End Class
