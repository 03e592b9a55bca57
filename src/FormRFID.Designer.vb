<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRFID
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
        Me.components = New System.ComponentModel.Container()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtUSBconnectAnswer = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtDllrev = New System.Windows.Forms.TextBox()
        Me.txtMCUrev = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.txtISO15693_Inventory_Answer = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TextAdrBlock = New System.Windows.Forms.TextBox()
        Me.TexNBlock = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel_TagResponse = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelDataTag = New System.Windows.Forms.Label()
        Me.TimerRD = New System.Windows.Forms.Timer(Me.components)
        Me.Labelchck = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.TextBoxStcmd = New System.Windows.Forms.TextBox()
        Me.TextBoxInter = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "CR95HF-A USB connect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtUSBconnectAnswer
        '
        Me.txtUSBconnectAnswer.Location = New System.Drawing.Point(192, 15)
        Me.txtUSBconnectAnswer.Name = "txtUSBconnectAnswer"
        Me.txtUSBconnectAnswer.Size = New System.Drawing.Size(312, 20)
        Me.txtUSBconnectAnswer.TabIndex = 1
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 41)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(174, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "GET DLL Rev"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtDllrev
        '
        Me.txtDllrev.Location = New System.Drawing.Point(192, 43)
        Me.txtDllrev.Name = "txtDllrev"
        Me.txtDllrev.Size = New System.Drawing.Size(312, 20)
        Me.txtDllrev.TabIndex = 3
        '
        'txtMCUrev
        '
        Me.txtMCUrev.Location = New System.Drawing.Point(192, 69)
        Me.txtMCUrev.Name = "txtMCUrev"
        Me.txtMCUrev.Size = New System.Drawing.Size(312, 20)
        Me.txtMCUrev.TabIndex = 5
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 67)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(174, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "GET MCU Rev"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(12, 94)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(174, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "ISO15693 Inventory"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'txtISO15693_Inventory_Answer
        '
        Me.txtISO15693_Inventory_Answer.Location = New System.Drawing.Point(192, 95)
        Me.txtISO15693_Inventory_Answer.Name = "txtISO15693_Inventory_Answer"
        Me.txtISO15693_Inventory_Answer.Size = New System.Drawing.Size(312, 20)
        Me.txtISO15693_Inventory_Answer.TabIndex = 7
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(12, 249)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(174, 26)
        Me.Button5.TabIndex = 8
        Me.Button5.Text = "Read Multiple Block"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextAdrBlock
        '
        Me.TextAdrBlock.Location = New System.Drawing.Point(192, 255)
        Me.TextAdrBlock.Name = "TextAdrBlock"
        Me.TextAdrBlock.Size = New System.Drawing.Size(50, 20)
        Me.TextAdrBlock.TabIndex = 10
        Me.TextAdrBlock.Text = "0032"
        '
        'TexNBlock
        '
        Me.TexNBlock.Location = New System.Drawing.Point(248, 255)
        Me.TexNBlock.Name = "TexNBlock"
        Me.TexNBlock.Size = New System.Drawing.Size(50, 20)
        Me.TexNBlock.TabIndex = 11
        Me.TexNBlock.Text = "6"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(192, 239)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Block"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(245, 239)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "N_Block"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel_TagResponse})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 360)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(516, 22)
        Me.StatusStrip.TabIndex = 14
        Me.StatusStrip.Text = "Status"
        '
        'StatusLabel_TagResponse
        '
        Me.StatusLabel_TagResponse.AutoSize = False
        Me.StatusLabel_TagResponse.Name = "StatusLabel_TagResponse"
        Me.StatusLabel_TagResponse.Size = New System.Drawing.Size(275, 17)
        Me.StatusLabel_TagResponse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelDataTag
        '
        Me.LabelDataTag.AutoSize = True
        Me.LabelDataTag.BackColor = System.Drawing.Color.White
        Me.LabelDataTag.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelDataTag.Location = New System.Drawing.Point(318, 256)
        Me.LabelDataTag.Name = "LabelDataTag"
        Me.LabelDataTag.Size = New System.Drawing.Size(76, 22)
        Me.LabelDataTag.TabIndex = 15
        Me.LabelDataTag.Text = "Label3"
        '
        'TimerRD
        '
        Me.TimerRD.Interval = 500
        '
        'Labelchck
        '
        Me.Labelchck.AutoSize = True
        Me.Labelchck.BackColor = System.Drawing.Color.White
        Me.Labelchck.Font = New System.Drawing.Font("Courier New", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelchck.Location = New System.Drawing.Point(318, 226)
        Me.Labelchck.Name = "Labelchck"
        Me.Labelchck.Size = New System.Drawing.Size(54, 22)
        Me.Labelchck.TabIndex = 16
        Me.Labelchck.Text = "chck"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(12, 290)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(174, 26)
        Me.Button6.TabIndex = 17
        Me.Button6.Text = "Read Info Tag"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 123)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(174, 23)
        Me.Button7.TabIndex = 18
        Me.Button7.Text = "RFID_STCmd"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'TextBoxStcmd
        '
        Me.TextBoxStcmd.Location = New System.Drawing.Point(378, 126)
        Me.TextBoxStcmd.Name = "TextBoxStcmd"
        Me.TextBoxStcmd.Size = New System.Drawing.Size(126, 20)
        Me.TextBoxStcmd.TabIndex = 19
        '
        'TextBoxInter
        '
        Me.TextBoxInter.Location = New System.Drawing.Point(192, 125)
        Me.TextBoxInter.Name = "TextBoxInter"
        Me.TextBoxInter.Size = New System.Drawing.Size(180, 20)
        Me.TextBoxInter.TabIndex = 20
        Me.TextBoxInter.Text = "010903680001"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(192, 151)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(180, 20)
        Me.TextBox1.TabIndex = 21
        Me.TextBox1.Text = "010803690100"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(192, 177)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(180, 20)
        Me.TextBox2.TabIndex = 22
        Me.TextBox2.Text = "01090468010150"
        '
        'FormRFID
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 382)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBoxInter)
        Me.Controls.Add(Me.TextBoxStcmd)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Labelchck)
        Me.Controls.Add(Me.LabelDataTag)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexNBlock)
        Me.Controls.Add(Me.TextAdrBlock)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.txtISO15693_Inventory_Answer)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtMCUrev)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtDllrev)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtUSBconnectAnswer)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FormRFID"
        Me.Text = "FormRFID"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtUSBconnectAnswer As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtDllrev As System.Windows.Forms.TextBox
    Friend WithEvents txtMCUrev As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents txtISO15693_Inventory_Answer As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextAdrBlock As System.Windows.Forms.TextBox
    Friend WithEvents TexNBlock As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel_TagResponse As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LabelDataTag As System.Windows.Forms.Label
    Friend WithEvents TimerRD As System.Windows.Forms.Timer
    Friend WithEvents Labelchck As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents TextBoxStcmd As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInter As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
End Class
