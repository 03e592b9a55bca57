<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVIH_DIN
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVIH_DIN))
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.LabelNtag = New System.Windows.Forms.Label
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonFiltHig = New System.Windows.Forms.RadioButton
        Me.RadioButtonFiltLow = New System.Windows.Forms.RadioButton
        Me.RadioButtonFilNone = New System.Windows.Forms.RadioButton
        Me.PictureBoxRfid = New System.Windows.Forms.PictureBox
        Me.LabelRdKo = New System.Windows.Forms.Label
        Me.LabelNREAD = New System.Windows.Forms.Label
        Me.ButtonLogo = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Button3 = New System.Windows.Forms.Button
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
        Me.TextBoxstop_vih = New RF_Programmer.TextBoxCF
        Me.TextBoxstart_vih = New RF_Programmer.TextBoxCF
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
        Me.RadioButtonNoneErr = New System.Windows.Forms.RadioButton
        Me.RadioButton21err = New System.Windows.Forms.RadioButton
        Me.RadioButton4err = New System.Windows.Forms.RadioButton
        Me.GroupBoxLin = New System.Windows.Forms.GroupBox
        Me.RadioButtonTable = New System.Windows.Forms.RadioButton
        Me.RadioButtonLinear = New System.Windows.Forms.RadioButton
        Me.GroupBoxInput = New System.Windows.Forms.GroupBox
        Me.RadioButtonmA = New System.Windows.Forms.RadioButton
        Me.RadioButtonOhm = New System.Windows.Forms.RadioButton
        Me.ButtonTable = New System.Windows.Forms.Button
        Me.RadioButtonVolt = New System.Windows.Forms.RadioButton
        Me.ProgressBarData = New System.Windows.Forms.ProgressBar
        Me.TimerUSB = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBoxRfid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxLin.SuspendLayout()
        Me.GroupBoxInput.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(643, 647)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(63, 13)
        Me.StatusLabel.TabIndex = 49
        Me.StatusLabel.Text = "StatusLabel"
        Me.StatusLabel.Visible = False
        '
        'Button7
        '
        Me.Button7.ForeColor = System.Drawing.Color.Red
        Me.Button7.Location = New System.Drawing.Point(888, 371)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(99, 23)
        Me.Button7.TabIndex = 48
        Me.Button7.Text = "RESET LIST"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'LabelNtag
        '
        Me.LabelNtag.AutoSize = True
        Me.LabelNtag.ForeColor = System.Drawing.Color.Red
        Me.LabelNtag.Location = New System.Drawing.Point(4, 379)
        Me.LabelNtag.Name = "LabelNtag"
        Me.LabelNtag.Size = New System.Drawing.Size(53, 13)
        Me.LabelNtag.TabIndex = 47
        Me.LabelNtag.Text = "N° TAG ="
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(4, 395)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(983, 265)
        Me.DataGridView1.TabIndex = 46
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox1)
        Me.GroupBox7.Controls.Add(Me.PictureBoxRfid)
        Me.GroupBox7.Controls.Add(Me.LabelRdKo)
        Me.GroupBox7.Controls.Add(Me.LabelNREAD)
        Me.GroupBox7.Controls.Add(Me.ButtonLogo)
        Me.GroupBox7.Controls.Add(Me.Button5)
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
        Me.GroupBox7.Controls.Add(Me.GroupBoxLin)
        Me.GroupBox7.Controls.Add(Me.GroupBoxInput)
        Me.GroupBox7.Controls.Add(Me.ProgressBarData)
        Me.GroupBox7.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(983, 369)
        Me.GroupBox7.TabIndex = 45
        Me.GroupBox7.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonFiltHig)
        Me.GroupBox1.Controls.Add(Me.RadioButtonFiltLow)
        Me.GroupBox1.Controls.Add(Me.RadioButtonFilNone)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(572, 191)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(117, 92)
        Me.GroupBox1.TabIndex = 51
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "FILTER"
        '
        'RadioButtonFiltHig
        '
        Me.RadioButtonFiltHig.AutoSize = True
        Me.RadioButtonFiltHig.Location = New System.Drawing.Point(21, 64)
        Me.RadioButtonFiltHig.Name = "RadioButtonFiltHig"
        Me.RadioButtonFiltHig.Size = New System.Drawing.Size(47, 17)
        Me.RadioButtonFiltHig.TabIndex = 2
        Me.RadioButtonFiltHig.Text = "High"
        Me.RadioButtonFiltHig.UseVisualStyleBackColor = True
        '
        'RadioButtonFiltLow
        '
        Me.RadioButtonFiltLow.AutoSize = True
        Me.RadioButtonFiltLow.Location = New System.Drawing.Point(21, 43)
        Me.RadioButtonFiltLow.Name = "RadioButtonFiltLow"
        Me.RadioButtonFiltLow.Size = New System.Drawing.Size(45, 17)
        Me.RadioButtonFiltLow.TabIndex = 1
        Me.RadioButtonFiltLow.Text = "Low"
        Me.RadioButtonFiltLow.UseVisualStyleBackColor = True
        '
        'RadioButtonFilNone
        '
        Me.RadioButtonFilNone.AutoSize = True
        Me.RadioButtonFilNone.Location = New System.Drawing.Point(21, 22)
        Me.RadioButtonFilNone.Name = "RadioButtonFilNone"
        Me.RadioButtonFilNone.Size = New System.Drawing.Size(66, 17)
        Me.RadioButtonFilNone.TabIndex = 0
        Me.RadioButtonFilNone.Text = "Disabled"
        Me.RadioButtonFilNone.UseVisualStyleBackColor = True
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
        'ButtonLogo
        '
        Me.ButtonLogo.BackColor = System.Drawing.Color.White
        Me.ButtonLogo.Image = CType(resources.GetObject("ButtonLogo.Image"), System.Drawing.Image)
        Me.ButtonLogo.Location = New System.Drawing.Point(761, 255)
        Me.ButtonLogo.Name = "ButtonLogo"
        Me.ButtonLogo.Size = New System.Drawing.Size(178, 54)
        Me.ButtonLogo.TabIndex = 39
        Me.ButtonLogo.UseVisualStyleBackColor = False
        Me.ButtonLogo.Visible = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.White
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(761, 308)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(178, 54)
        Me.Button5.TabIndex = 38
        Me.Button5.UseVisualStyleBackColor = False
        Me.Button5.Visible = False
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
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(761, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(178, 226)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 37
        Me.PictureBox1.TabStop = False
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
        'LabelSN
        '
        Me.LabelSN.AutoSize = True
        Me.LabelSN.ForeColor = System.Drawing.Color.Black
        Me.LabelSN.Location = New System.Drawing.Point(758, 239)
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
        Me.TextBoxq_temp.Location = New System.Drawing.Point(46, 54)
        Me.TextBoxq_temp.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxq_temp.Name = "TextBoxq_temp"
        Me.TextBoxq_temp.Size = New System.Drawing.Size(63, 27)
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
        Me.GroupBox5.Controls.Add(Me.TextBoxstop_vih)
        Me.GroupBox5.Controls.Add(Me.TextBoxstart_vih)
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
        'TextBoxstop_vih
        '
        Me.TextBoxstop_vih.Location = New System.Drawing.Point(185, 54)
        Me.TextBoxstop_vih.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxstop_vih.Name = "TextBoxstop_vih"
        Me.TextBoxstop_vih.Size = New System.Drawing.Size(74, 27)
        Me.TextBoxstop_vih.TabIndex = 32
        Me.TextBoxstop_vih.TextV = ""
        '
        'TextBoxstart_vih
        '
        Me.TextBoxstart_vih.Location = New System.Drawing.Point(40, 54)
        Me.TextBoxstart_vih.Margin = New System.Windows.Forms.Padding(4)
        Me.TextBoxstart_vih.Name = "TextBoxstart_vih"
        Me.TextBoxstart_vih.Size = New System.Drawing.Size(70, 27)
        Me.TextBoxstart_vih.TabIndex = 31
        Me.TextBoxstart_vih.TextV = ""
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
        Me.GroupBox4.Location = New System.Drawing.Point(365, 46)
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
        Me.GroupBox3.Controls.Add(Me.RadioButtonNoneErr)
        Me.GroupBox3.Controls.Add(Me.RadioButton21err)
        Me.GroupBox3.Controls.Add(Me.RadioButton4err)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(246, 46)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(113, 129)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "OUTPUT ERROR"
        '
        'RadioButtonNoneErr
        '
        Me.RadioButtonNoneErr.AutoSize = True
        Me.RadioButtonNoneErr.Location = New System.Drawing.Point(17, 74)
        Me.RadioButtonNoneErr.Name = "RadioButtonNoneErr"
        Me.RadioButtonNoneErr.Size = New System.Drawing.Size(51, 17)
        Me.RadioButtonNoneErr.TabIndex = 7
        Me.RadioButtonNoneErr.Text = "None"
        Me.RadioButtonNoneErr.UseVisualStyleBackColor = True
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
        Me.RadioButton21err.Text = "21.0 mA"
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
        'GroupBoxLin
        '
        Me.GroupBoxLin.Controls.Add(Me.ButtonTable)
        Me.GroupBoxLin.Controls.Add(Me.RadioButtonTable)
        Me.GroupBoxLin.Controls.Add(Me.RadioButtonLinear)
        Me.GroupBoxLin.Enabled = False
        Me.GroupBoxLin.Location = New System.Drawing.Point(130, 46)
        Me.GroupBoxLin.Name = "GroupBoxLin"
        Me.GroupBoxLin.Size = New System.Drawing.Size(110, 129)
        Me.GroupBoxLin.TabIndex = 29
        Me.GroupBoxLin.TabStop = False
        Me.GroupBoxLin.Text = "LINEARIZATION"
        '
        'ButtonTable
        '
        Me.ButtonTable.Location = New System.Drawing.Point(17, 74)
        Me.ButtonTable.Name = "ButtonTable"
        Me.ButtonTable.Size = New System.Drawing.Size(75, 28)
        Me.ButtonTable.TabIndex = 6
        Me.ButtonTable.Text = "TABLE"
        Me.ButtonTable.UseVisualStyleBackColor = True
        '
        'RadioButtonTable
        '
        Me.RadioButtonTable.AutoCheck = False
        Me.RadioButtonTable.AutoSize = True
        Me.RadioButtonTable.Location = New System.Drawing.Point(17, 51)
        Me.RadioButtonTable.Name = "RadioButtonTable"
        Me.RadioButtonTable.Size = New System.Drawing.Size(56, 17)
        Me.RadioButtonTable.TabIndex = 5
        Me.RadioButtonTable.TabStop = True
        Me.RadioButtonTable.Text = "Table"
        Me.RadioButtonTable.UseVisualStyleBackColor = True
        '
        'RadioButtonLinear
        '
        Me.RadioButtonLinear.AutoCheck = False
        Me.RadioButtonLinear.AutoSize = True
        Me.RadioButtonLinear.Location = New System.Drawing.Point(17, 28)
        Me.RadioButtonLinear.Name = "RadioButtonLinear"
        Me.RadioButtonLinear.Size = New System.Drawing.Size(56, 17)
        Me.RadioButtonLinear.TabIndex = 4
        Me.RadioButtonLinear.TabStop = True
        Me.RadioButtonLinear.Text = "Linear"
        Me.RadioButtonLinear.UseVisualStyleBackColor = True
        '
        'GroupBoxInput
        '
        Me.GroupBoxInput.Controls.Add(Me.RadioButtonOhm)
        Me.GroupBoxInput.Controls.Add(Me.RadioButtonmA)
        Me.GroupBoxInput.Controls.Add(Me.RadioButtonVolt)
        Me.GroupBoxInput.Enabled = False
        Me.GroupBoxInput.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBoxInput.Location = New System.Drawing.Point(14, 46)
        Me.GroupBoxInput.Name = "GroupBoxInput"
        Me.GroupBoxInput.Size = New System.Drawing.Size(110, 129)
        Me.GroupBoxInput.TabIndex = 28
        Me.GroupBoxInput.TabStop = False
        Me.GroupBoxInput.Text = "INPUT"
        '
        'RadioButtonOhm
        '
        Me.RadioButtonOhm.AutoCheck = False
        Me.RadioButtonOhm.AutoSize = True
        Me.RadioButtonOhm.Location = New System.Drawing.Point(17, 74)
        Me.RadioButtonOhm.Name = "RadioButtonOhm"
        Me.RadioButtonOhm.Size = New System.Drawing.Size(84, 17)
        Me.RadioButtonOhm.TabIndex = 6
        Me.RadioButtonOhm.TabStop = True
        Me.RadioButtonOhm.Text = "0..4000 Ohm"
        Me.RadioButtonOhm.UseVisualStyleBackColor = True
        '
        'RadioButtonmA
        '
        Me.RadioButtonmA.AutoCheck = False
        Me.RadioButtonmA.AutoSize = True
        Me.RadioButtonmA.Location = New System.Drawing.Point(17, 51)
        Me.RadioButtonmA.Name = "RadioButtonmA"
        Me.RadioButtonmA.Size = New System.Drawing.Size(54, 17)
        Me.RadioButtonmA.TabIndex = 5
        Me.RadioButtonmA.TabStop = True
        Me.RadioButtonmA.Text = "0..20 mA"
        Me.RadioButtonmA.UseVisualStyleBackColor = True
        '
        'RadioButtonVolt
        '
        Me.RadioButtonVolt.AutoCheck = False
        Me.RadioButtonVolt.AutoSize = True
        Me.RadioButtonVolt.Location = New System.Drawing.Point(17, 28)
        Me.RadioButtonVolt.Name = "RadioButtonVolt"
        Me.RadioButtonVolt.Size = New System.Drawing.Size(57, 17)
        Me.RadioButtonVolt.TabIndex = 4
        Me.RadioButtonVolt.TabStop = True
        Me.RadioButtonVolt.Text = "0..10 V"
        Me.RadioButtonVolt.UseVisualStyleBackColor = True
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
        'TimerUSB
        '
        '
        'FormVIH_DIN
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(994, 662)
        Me.Controls.Add(Me.StatusLabel)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.LabelNtag)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.GroupBox7)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormVIH_DIN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "TXDIN402 V4.1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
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
        Me.GroupBoxLin.ResumeLayout(False)
        Me.GroupBoxLin.PerformLayout()
        Me.GroupBoxInput.ResumeLayout(False)
        Me.GroupBoxInput.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents LabelNtag As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonFiltHig As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFiltLow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonFilNone As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBoxRfid As System.Windows.Forms.PictureBox
    Friend WithEvents LabelRdKo As System.Windows.Forms.Label
    Friend WithEvents LabelNREAD As System.Windows.Forms.Label
    Friend WithEvents ButtonLogo As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents LabelSN As System.Windows.Forms.Label
    Friend WithEvents LabelRDOK As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxq_temp As RF_Programmer.TextBoxCF
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxm_temp As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxstop_vih As RF_Programmer.TextBoxCF
    Friend WithEvents TextBoxstart_vih As RF_Programmer.TextBoxCF
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxstop_i As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxstart_i As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonReadData As System.Windows.Forms.Button
    Friend WithEvents ButtonGraf As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBoxtimelog As System.Windows.Forms.TextBox
    Friend WithEvents RadioButtonlogd As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonloge As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonNoneErr As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton21err As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4err As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxLin As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonTable As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonLinear As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxInput As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonmA As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonOhm As System.Windows.Forms.RadioButton
    Friend WithEvents ButtonTable As System.Windows.Forms.Button
    Friend WithEvents RadioButtonVolt As System.Windows.Forms.RadioButton
    Friend WithEvents ProgressBarData As System.Windows.Forms.ProgressBar
    Friend WithEvents TimerUSB As System.Windows.Forms.Timer
End Class
