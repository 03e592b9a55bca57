<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPTC
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPTC))
        Me.TimerUSB = New System.Windows.Forms.Timer(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.LabelRdKo = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.LabelNREAD = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.PictureBoxRfid = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LabelSN = New System.Windows.Forms.Label
        Me.LabelRDOK = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.TextBoxq_temp = New RF_Programmer.TextBoxCF
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBoxm_temp = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.TextBoxstop_t = New RF_Programmer.TextBoxCF
        Me.TextBoxstart_t = New RF_Programmer.TextBoxCF
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxstop_i = New System.Windows.Forms.TextBox
        Me.TextBoxstart_i = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.ButtonReadData = New System.Windows.Forms.Button
        Me.ButtonGraf = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBoxtimelog = New System.Windows.Forms.TextBox
        Me.RadioButtonlogd = New System.Windows.Forms.RadioButton
        Me.RadioButtonloge = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton21err = New System.Windows.Forms.RadioButton
        Me.RadioButton4err = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton4w = New System.Windows.Forms.RadioButton
        Me.RadioButton3w = New System.Windows.Forms.RadioButton
        Me.RadioButton2w = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonNTC = New System.Windows.Forms.RadioButton
        Me.RadioButtonPTC = New System.Windows.Forms.RadioButton
        Me.RadioButtonPT100 = New System.Windows.Forms.RadioButton
        Me.ProgressBarData = New System.Windows.Forms.ProgressBar
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.LabelNtag = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.GroupBox7.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxRfid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerUSB
        '
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(148, 25)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "READ MODE"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(454, 288)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(112, 25)
        Me.Button2.TabIndex = 28
        Me.Button2.Text = "READING MODE"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Cyan
        Me.Button3.Location = New System.Drawing.Point(454, 312)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(112, 25)
        Me.Button3.TabIndex = 29
        Me.Button3.Text = "WRITING MODE"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Yellow
        Me.Button4.Location = New System.Drawing.Point(454, 338)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(112, 25)
        Me.Button4.TabIndex = 30
        Me.Button4.Text = "EDITING MODE"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.PictureBox2)
        Me.GroupBox7.Controls.Add(Me.LabelRdKo)
        Me.GroupBox7.Controls.Add(Me.Button1)
        Me.GroupBox7.Controls.Add(Me.LabelNREAD)
        Me.GroupBox7.Controls.Add(Me.Button6)
        Me.GroupBox7.Controls.Add(Me.Button5)
        Me.GroupBox7.Controls.Add(Me.PictureBoxRfid)
        Me.GroupBox7.Controls.Add(Me.Label13)
        Me.GroupBox7.Controls.Add(Me.Button2)
        Me.GroupBox7.Controls.Add(Me.Button4)
        Me.GroupBox7.Controls.Add(Me.PictureBox1)
        Me.GroupBox7.Controls.Add(Me.Button3)
        Me.GroupBox7.Controls.Add(Me.LabelSN)
        Me.GroupBox7.Controls.Add(Me.LabelRDOK)
        Me.GroupBox7.Controls.Add(Me.GroupBox6)
        Me.GroupBox7.Controls.Add(Me.GroupBox5)
        Me.GroupBox7.Controls.Add(Me.GroupBox4)
        Me.GroupBox7.Controls.Add(Me.GroupBox3)
        Me.GroupBox7.Controls.Add(Me.GroupBox2)
        Me.GroupBox7.Controls.Add(Me.GroupBox1)
        Me.GroupBox7.Controls.Add(Me.ProgressBarData)
        Me.GroupBox7.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(872, 369)
        Me.GroupBox7.TabIndex = 31
        Me.GroupBox7.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(793, 8)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(76, 42)
        Me.PictureBox2.TabIndex = 46
        Me.PictureBox2.TabStop = False
        '
        'LabelRdKo
        '
        Me.LabelRdKo.AutoSize = True
        Me.LabelRdKo.Location = New System.Drawing.Point(152, 318)
        Me.LabelRdKo.Name = "LabelRdKo"
        Me.LabelRdKo.Size = New System.Drawing.Size(24, 13)
        Me.LabelRdKo.TabIndex = 44
        Me.LabelRdKo.Text = "0/0"
        Me.LabelRdKo.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(795, 97)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 37)
        Me.Button1.TabIndex = 43
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'LabelNREAD
        '
        Me.LabelNREAD.AutoSize = True
        Me.LabelNREAD.Location = New System.Drawing.Point(227, 344)
        Me.LabelNREAD.Name = "LabelNREAD"
        Me.LabelNREAD.Size = New System.Drawing.Size(13, 13)
        Me.LabelNREAD.TabIndex = 42
        Me.LabelNREAD.Text = "0"
        Me.LabelNREAD.Visible = False
        '
        'Button6
        '
        Me.Button6.Image = CType(resources.GetObject("Button6.Image"), System.Drawing.Image)
        Me.Button6.Location = New System.Drawing.Point(642, 249)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(133, 54)
        Me.Button6.TabIndex = 39
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Button5
        '
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(642, 309)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(133, 54)
        Me.Button5.TabIndex = 38
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'PictureBoxRfid
        '
        Me.PictureBoxRfid.Location = New System.Drawing.Point(14, 289)
        Me.PictureBoxRfid.Name = "PictureBoxRfid"
        Me.PictureBoxRfid.Size = New System.Drawing.Size(132, 74)
        Me.PictureBoxRfid.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBoxRfid.TabIndex = 37
        Me.PictureBoxRfid.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(642, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(133, 202)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
        '
        'LabelSN
        '
        Me.LabelSN.AutoSize = True
        Me.LabelSN.ForeColor = System.Drawing.Color.Black
        Me.LabelSN.Location = New System.Drawing.Point(639, 223)
        Me.LabelSN.Name = "LabelSN"
        Me.LabelSN.Size = New System.Drawing.Size(25, 13)
        Me.LabelSN.TabIndex = 35
        Me.LabelSN.Text = "SN:"
        Me.LabelSN.Visible = False
        '
        'LabelRDOK
        '
        Me.LabelRDOK.AutoSize = True
        Me.LabelRDOK.BackColor = System.Drawing.Color.Red
        Me.LabelRDOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelRDOK.Location = New System.Drawing.Point(15, 289)
        Me.LabelRDOK.Name = "LabelRDOK"
        Me.LabelRDOK.Size = New System.Drawing.Size(19, 25)
        Me.LabelRDOK.TabIndex = 34
        Me.LabelRDOK.Text = " "
        Me.LabelRDOK.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TextBoxq_temp)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.Label9)
        Me.GroupBox6.Controls.Add(Me.TextBoxm_temp)
        Me.GroupBox6.Enabled = False
        Me.GroupBox6.Location = New System.Drawing.Point(332, 191)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(234, 92)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "CALIBRATION"
        '
        'TextBoxq_temp
        '
        Me.TextBoxq_temp.Location = New System.Drawing.Point(46, 52)
        Me.TextBoxq_temp.Name = "TextBoxq_temp"
        Me.TextBoxq_temp.Size = New System.Drawing.Size(64, 26)
        Me.TextBoxq_temp.TabIndex = 34
        Me.TextBoxq_temp.TextV = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(113, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(12, 13)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "x"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(113, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "°C"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(14, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Offset"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(14, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Gain"
        '
        'TextBoxm_temp
        '
        Me.TextBoxm_temp.Location = New System.Drawing.Point(49, 28)
        Me.TextBoxm_temp.Name = "TextBoxm_temp"
        Me.TextBoxm_temp.ReadOnly = True
        Me.TextBoxm_temp.Size = New System.Drawing.Size(58, 20)
        Me.TextBoxm_temp.TabIndex = 25
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBoxstop_t)
        Me.GroupBox5.Controls.Add(Me.TextBoxstart_t)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.Label4)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.TextBoxstop_i)
        Me.GroupBox5.Controls.Add(Me.TextBoxstart_i)
        Me.GroupBox5.Enabled = False
        Me.GroupBox5.Location = New System.Drawing.Point(14, 191)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(312, 92)
        Me.GroupBox5.TabIndex = 33
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "RANGE"
        '
        'TextBoxstop_t
        '
        Me.TextBoxstop_t.Location = New System.Drawing.Point(185, 52)
        Me.TextBoxstop_t.Name = "TextBoxstop_t"
        Me.TextBoxstop_t.Size = New System.Drawing.Size(76, 26)
        Me.TextBoxstop_t.TabIndex = 32
        Me.TextBoxstop_t.TextV = ""
        '
        'TextBoxstart_t
        '
        Me.TextBoxstart_t.Location = New System.Drawing.Point(40, 52)
        Me.TextBoxstart_t.Name = "TextBoxstart_t"
        Me.TextBoxstart_t.Size = New System.Drawing.Size(71, 26)
        Me.TextBoxstart_t.TabIndex = 31
        Me.TextBoxstart_t.TextV = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(263, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(18, 13)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "°C"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(263, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(22, 13)
        Me.Label6.TabIndex = 29
        Me.Label6.Text = "mA"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(114, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 13)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "°C"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(114, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "mA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(162, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "To"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(3, 45)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "From"
        '
        'TextBoxstop_i
        '
        Me.TextBoxstop_i.Location = New System.Drawing.Point(188, 28)
        Me.TextBoxstop_i.Name = "TextBoxstop_i"
        Me.TextBoxstop_i.ReadOnly = True
        Me.TextBoxstop_i.Size = New System.Drawing.Size(69, 20)
        Me.TextBoxstop_i.TabIndex = 23
        '
        'TextBoxstart_i
        '
        Me.TextBoxstart_i.Location = New System.Drawing.Point(42, 28)
        Me.TextBoxstart_i.Name = "TextBoxstart_i"
        Me.TextBoxstart_i.ReadOnly = True
        Me.TextBoxstart_i.Size = New System.Drawing.Size(66, 20)
        Me.TextBoxstart_i.TabIndex = 21
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ButtonReadData)
        Me.GroupBox4.Controls.Add(Me.ButtonGraf)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.TextBoxtimelog)
        Me.GroupBox4.Controls.Add(Me.RadioButtonlogd)
        Me.GroupBox4.Controls.Add(Me.RadioButtonloge)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(332, 46)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(234, 129)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "TREND"
        '
        'ButtonReadData
        '
        Me.ButtonReadData.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ButtonReadData.Enabled = False
        Me.ButtonReadData.Location = New System.Drawing.Point(122, 72)
        Me.ButtonReadData.Name = "ButtonReadData"
        Me.ButtonReadData.Size = New System.Drawing.Size(108, 26)
        Me.ButtonReadData.TabIndex = 41
        Me.ButtonReadData.Text = "READING DATA"
        Me.ButtonReadData.UseVisualStyleBackColor = False
        Me.ButtonReadData.Visible = False
        '
        'ButtonGraf
        '
        Me.ButtonGraf.Enabled = False
        Me.ButtonGraf.Image = CType(resources.GetObject("ButtonGraf.Image"), System.Drawing.Image)
        Me.ButtonGraf.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonGraf.Location = New System.Drawing.Point(122, 10)
        Me.ButtonGraf.Name = "ButtonGraf"
        Me.ButtonGraf.Size = New System.Drawing.Size(108, 63)
        Me.ButtonGraf.TabIndex = 27
        Me.ButtonGraf.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(84, 101)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(49, 13)
        Me.Label12.TabIndex = 34
        Me.Label12.Text = "Seconds"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(11, 82)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Time shot"
        '
        'TextBoxtimelog
        '
        Me.TextBoxtimelog.Location = New System.Drawing.Point(14, 98)
        Me.TextBoxtimelog.Name = "TextBoxtimelog"
        Me.TextBoxtimelog.ReadOnly = True
        Me.TextBoxtimelog.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxtimelog.TabIndex = 22
        '
        'RadioButtonlogd
        '
        Me.RadioButtonlogd.AutoCheck = False
        Me.RadioButtonlogd.AutoSize = True
        Me.RadioButtonlogd.Location = New System.Drawing.Point(17, 51)
        Me.RadioButtonlogd.Name = "RadioButtonlogd"
        Me.RadioButtonlogd.Size = New System.Drawing.Size(66, 17)
        Me.RadioButtonlogd.TabIndex = 5
        Me.RadioButtonlogd.TabStop = True
        Me.RadioButtonlogd.Text = "Disabled"
        Me.RadioButtonlogd.UseVisualStyleBackColor = True
        '
        'RadioButtonloge
        '
        Me.RadioButtonloge.AutoCheck = False
        Me.RadioButtonloge.AutoSize = True
        Me.RadioButtonloge.Location = New System.Drawing.Point(17, 28)
        Me.RadioButtonloge.Name = "RadioButtonloge"
        Me.RadioButtonloge.Size = New System.Drawing.Size(64, 17)
        Me.RadioButtonloge.TabIndex = 4
        Me.RadioButtonloge.TabStop = True
        Me.RadioButtonloge.Text = "Enabled"
        Me.RadioButtonloge.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton21err)
        Me.GroupBox3.Controls.Add(Me.RadioButton4err)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(213, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(113, 129)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "OUTPUT ERROR"
        '
        'RadioButton21err
        '
        Me.RadioButton21err.AutoCheck = False
        Me.RadioButton21err.AutoSize = True
        Me.RadioButton21err.Location = New System.Drawing.Point(17, 51)
        Me.RadioButton21err.Name = "RadioButton21err"
        Me.RadioButton21err.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton21err.TabIndex = 5
        Me.RadioButton21err.TabStop = True
        Me.RadioButton21err.Text = "21.5 mA"
        Me.RadioButton21err.UseVisualStyleBackColor = True
        '
        'RadioButton4err
        '
        Me.RadioButton4err.AutoCheck = False
        Me.RadioButton4err.AutoSize = True
        Me.RadioButton4err.Location = New System.Drawing.Point(17, 28)
        Me.RadioButton4err.Name = "RadioButton4err"
        Me.RadioButton4err.Size = New System.Drawing.Size(58, 17)
        Me.RadioButton4err.TabIndex = 4
        Me.RadioButton4err.TabStop = True
        Me.RadioButton4err.Text = "3.8 mA"
        Me.RadioButton4err.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton4w)
        Me.GroupBox2.Controls.Add(Me.RadioButton3w)
        Me.GroupBox2.Controls.Add(Me.RadioButton2w)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(118, 46)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(89, 129)
        Me.GroupBox2.TabIndex = 29
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "COMP"
        '
        'RadioButton4w
        '
        Me.RadioButton4w.AutoCheck = False
        Me.RadioButton4w.AutoSize = True
        Me.RadioButton4w.Location = New System.Drawing.Point(17, 74)
        Me.RadioButton4w.Name = "RadioButton4w"
        Me.RadioButton4w.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton4w.TabIndex = 6
        Me.RadioButton4w.TabStop = True
        Me.RadioButton4w.Text = "4 Wire"
        Me.RadioButton4w.UseVisualStyleBackColor = True
        '
        'RadioButton3w
        '
        Me.RadioButton3w.AutoCheck = False
        Me.RadioButton3w.AutoSize = True
        Me.RadioButton3w.Location = New System.Drawing.Point(17, 51)
        Me.RadioButton3w.Name = "RadioButton3w"
        Me.RadioButton3w.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton3w.TabIndex = 5
        Me.RadioButton3w.TabStop = True
        Me.RadioButton3w.Text = "3 Wire"
        Me.RadioButton3w.UseVisualStyleBackColor = True
        '
        'RadioButton2w
        '
        Me.RadioButton2w.AutoCheck = False
        Me.RadioButton2w.AutoSize = True
        Me.RadioButton2w.Location = New System.Drawing.Point(17, 28)
        Me.RadioButton2w.Name = "RadioButton2w"
        Me.RadioButton2w.Size = New System.Drawing.Size(56, 17)
        Me.RadioButton2w.TabIndex = 4
        Me.RadioButton2w.TabStop = True
        Me.RadioButton2w.Text = "2 Wire"
        Me.RadioButton2w.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonNTC)
        Me.GroupBox1.Controls.Add(Me.RadioButtonPTC)
        Me.GroupBox1.Controls.Add(Me.RadioButtonPT100)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBox1.Location = New System.Drawing.Point(14, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(98, 129)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "RTD"
        '
        'RadioButtonNTC
        '
        Me.RadioButtonNTC.AutoCheck = False
        Me.RadioButtonNTC.AutoSize = True
        Me.RadioButtonNTC.Location = New System.Drawing.Point(17, 74)
        Me.RadioButtonNTC.Name = "RadioButtonNTC"
        Me.RadioButtonNTC.Size = New System.Drawing.Size(72, 17)
        Me.RadioButtonNTC.TabIndex = 7
        Me.RadioButtonNTC.TabStop = True
        Me.RadioButtonNTC.Text = "NTC_10K"
        Me.RadioButtonNTC.UseVisualStyleBackColor = True
        '
        'RadioButtonPTC
        '
        Me.RadioButtonPTC.AutoCheck = False
        Me.RadioButtonPTC.AutoSize = True
        Me.RadioButtonPTC.Location = New System.Drawing.Point(17, 51)
        Me.RadioButtonPTC.Name = "RadioButtonPTC"
        Me.RadioButtonPTC.Size = New System.Drawing.Size(65, 17)
        Me.RadioButtonPTC.TabIndex = 6
        Me.RadioButtonPTC.TabStop = True
        Me.RadioButtonPTC.Text = "PTC_1K"
        Me.RadioButtonPTC.UseVisualStyleBackColor = True
        '
        'RadioButtonPT100
        '
        Me.RadioButtonPT100.AutoCheck = False
        Me.RadioButtonPT100.AutoSize = True
        Me.RadioButtonPT100.Location = New System.Drawing.Point(17, 28)
        Me.RadioButtonPT100.Name = "RadioButtonPT100"
        Me.RadioButtonPT100.Size = New System.Drawing.Size(57, 17)
        Me.RadioButtonPT100.TabIndex = 4
        Me.RadioButtonPT100.TabStop = True
        Me.RadioButtonPT100.Text = "PT100"
        Me.RadioButtonPT100.UseVisualStyleBackColor = True
        '
        'ProgressBarData
        '
        Me.ProgressBarData.Location = New System.Drawing.Point(14, 340)
        Me.ProgressBarData.Maximum = 250
        Me.ProgressBarData.Name = "ProgressBarData"
        Me.ProgressBarData.Size = New System.Drawing.Size(434, 23)
        Me.ProgressBarData.TabIndex = 41
        Me.ProgressBarData.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(688, 656)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(63, 13)
        Me.StatusLabel.TabIndex = 36
        Me.StatusLabel.Text = "StatusLabel"
        Me.StatusLabel.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(12, 404)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(872, 265)
        Me.DataGridView1.TabIndex = 37
        '
        'LabelNtag
        '
        Me.LabelNtag.AutoSize = True
        Me.LabelNtag.ForeColor = System.Drawing.Color.Red
        Me.LabelNtag.Location = New System.Drawing.Point(12, 388)
        Me.LabelNtag.Name = "LabelNtag"
        Me.LabelNtag.Size = New System.Drawing.Size(53, 13)
        Me.LabelNtag.TabIndex = 38
        Me.LabelNtag.Text = "N° TAG ="
        '
        'Button7
        '
        Me.Button7.ForeColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(785, 381)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(99, 23)
        Me.Button7.TabIndex = 39
        Me.Button7.Text = "RESET LIST"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FormPTC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(894, 672)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.LabelNtag)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FormPTC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RTD HEAD  (2000.35.020)  V4.1"
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxRfid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TimerUSB As System.Windows.Forms.Timer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents LabelSN As System.Windows.Forms.Label
    Friend WithEvents LabelRDOK As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxm_temp As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxstop_i As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxstart_i As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonGraf As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxtimelog As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonlogd As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonloge As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton21err As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4err As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4w As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3w As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2w As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonNTC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPTC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonPT100 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBoxRfid As System.Windows.Forms.PictureBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelNtag As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents ButtonReadData As System.Windows.Forms.Button
    Friend WithEvents ProgressBarData As System.Windows.Forms.ProgressBar
    Friend WithEvents LabelNREAD As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LabelRdKo As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents TextBoxstart_t As RF_Programmer.TextBoxCF
    Friend WithEvents TextBoxq_temp As RF_Programmer.TextBoxCF
    Friend WithEvents TextBoxstop_t As RF_Programmer.TextBoxCF
End Class
