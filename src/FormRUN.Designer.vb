<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRUN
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRUN))
        Me.PictureBoxRfid = New System.Windows.Forms.PictureBox()
        Me.TimerUSB = New System.Windows.Forms.Timer(Me.components)
        Me.LabelRDOK = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.CheckBoxTune = New System.Windows.Forms.CheckBox()
        Me.LabelTune = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LabeldB = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ButtonLogo = New System.Windows.Forms.Button()
        CType(Me.PictureBoxRfid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBoxRfid
        '
        Me.PictureBoxRfid.Location = New System.Drawing.Point(172, 87)
        Me.PictureBoxRfid.Name = "PictureBoxRfid"
        Me.PictureBoxRfid.Size = New System.Drawing.Size(132, 74)
        Me.PictureBoxRfid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRfid.TabIndex = 38
        Me.PictureBoxRfid.TabStop = False
        '
        'TimerUSB
        '
        '
        'LabelRDOK
        '
        Me.LabelRDOK.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LabelRDOK.BackColor = System.Drawing.Color.Red
        Me.LabelRDOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRDOK.Location = New System.Drawing.Point(12, 49)
        Me.LabelRDOK.Name = "LabelRDOK"
        Me.LabelRDOK.Size = New System.Drawing.Size(558, 25)
        Me.LabelRDOK.TabIndex = 39
        Me.LabelRDOK.Text = " "
        Me.LabelRDOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelRDOK.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(442, 262)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(63, 13)
        Me.StatusLabel.TabIndex = 45
        Me.StatusLabel.Text = "StatusLabel"
        Me.StatusLabel.Visible = False
        '
        'CheckBoxTune
        '
        Me.CheckBoxTune.AutoSize = True
        Me.CheckBoxTune.ForeColor = System.Drawing.Color.Green
        Me.CheckBoxTune.Location = New System.Drawing.Point(310, 120)
        Me.CheckBoxTune.Name = "CheckBoxTune"
        Me.CheckBoxTune.Size = New System.Drawing.Size(81, 17)
        Me.CheckBoxTune.TabIndex = 46
        Me.CheckBoxTune.Text = "RFID Meter"
        Me.CheckBoxTune.UseVisualStyleBackColor = True
        '
        'LabelTune
        '
        Me.LabelTune.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTune.Location = New System.Drawing.Point(146, 200)
        Me.LabelTune.Name = "LabelTune"
        Me.LabelTune.Size = New System.Drawing.Size(189, 13)
        Me.LabelTune.TabIndex = 47
        Me.LabelTune.Text = "0/0"
        Me.LabelTune.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelTune.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(172, 167)
        Me.ProgressBar1.MarqueeAnimationSpeed = 10
        Me.ProgressBar1.Maximum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(132, 30)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 48
        Me.ProgressBar1.Visible = False
        '
        'Button1
        '
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button1.Location = New System.Drawing.Point(3, 230)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 46)
        Me.Button1.TabIndex = 49
        Me.Button1.Text = "2000.35.010"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(90, 230)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(83, 46)
        Me.Button2.TabIndex = 50
        Me.Button2.Text = "2000.35.015"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(358, 231)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(83, 46)
        Me.Button3.TabIndex = 51
        Me.Button3.Text = "2000.35.020"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LabeldB
        '
        Me.LabeldB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabeldB.BackColor = System.Drawing.Color.Silver
        Me.LabeldB.Location = New System.Drawing.Point(224, 91)
        Me.LabeldB.Name = "LabeldB"
        Me.LabeldB.Size = New System.Drawing.Size(38, 13)
        Me.LabeldB.TabIndex = 52
        Me.LabeldB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.Green
        Me.CheckBox1.Location = New System.Drawing.Point(310, 143)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(73, 17)
        Me.CheckBox1.TabIndex = 53
        Me.CheckBox1.Text = "RFID WR"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton2)
        Me.GroupBox1.Controls.Add(Me.RadioButton1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 90)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(93, 70)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SETUP"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(15, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(35, 17)
        Me.RadioButton2.TabIndex = 57
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "°F"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(14, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(36, 17)
        Me.RadioButton1.TabIndex = 56
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "°C"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(179, 230)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 46)
        Me.Button4.TabIndex = 57
        Me.Button4.Text = "2000.35.016"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(268, 230)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(83, 46)
        Me.Button5.TabIndex = 58
        Me.Button5.Text = "2000.35.017"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'ButtonLogo
        '
        Me.ButtonLogo.BackColor = System.Drawing.Color.White
        Me.ButtonLogo.Image = CType(resources.GetObject("ButtonLogo.Image"), System.Drawing.Image)
        Me.ButtonLogo.Location = New System.Drawing.Point(392, 91)
        Me.ButtonLogo.Name = "ButtonLogo"
        Me.ButtonLogo.Size = New System.Drawing.Size(178, 54)
        Me.ButtonLogo.TabIndex = 59
        Me.ButtonLogo.Text = "NFC Android MyJalvinex"
        Me.ButtonLogo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonLogo.UseVisualStyleBackColor = False
        '
        'FormRUN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 285)
        Me.Controls.Add(Me.ButtonLogo)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.LabeldB)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LabelTune)
        Me.Controls.Add(Me.CheckBoxTune)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.LabelRDOK)
        Me.Controls.Add(Me.PictureBoxRfid)
        Me.Controls.Add(Me.ProgressBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormRUN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RF PROGRAMMER V4.2_30032023"
        CType(Me.PictureBoxRfid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBoxRfid As System.Windows.Forms.PictureBox
    Friend WithEvents TimerUSB As System.Windows.Forms.Timer
    Friend WithEvents LabelRDOK As System.Windows.Forms.Label
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents CheckBoxTune As System.Windows.Forms.CheckBox
    Friend WithEvents LabelTune As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LabeldB As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ButtonLogo As System.Windows.Forms.Button
End Class
