<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOption
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnKunit1 = New System.Windows.Forms.RadioButton()
        Me.BtnKunit0 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxBLineWid1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxBLineWid2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxBLineWid3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CmbLineCol1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbLineCol2 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbLineCol3 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxBLineWid4 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CmdBtnOK = New System.Windows.Forms.Button()
        Me.CmdBtnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BtnKunit1)
        Me.GroupBox1.Controls.Add(Me.BtnKunit0)
        Me.GroupBox1.Location = New System.Drawing.Point(175, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(261, 44)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'BtnKunit1
        '
        Me.BtnKunit1.AutoSize = True
        Me.BtnKunit1.Location = New System.Drawing.Point(156, 16)
        Me.BtnKunit1.Name = "BtnKunit1"
        Me.BtnKunit1.Size = New System.Drawing.Size(64, 17)
        Me.BtnKunit1.TabIndex = 1
        Me.BtnKunit1.Text = "ｍ/sec"
        Me.BtnKunit1.UseVisualStyleBackColor = True
        '
        'BtnKunit0
        '
        Me.BtnKunit0.AutoSize = True
        Me.BtnKunit0.Checked = True
        Me.BtnKunit0.Location = New System.Drawing.Point(37, 16)
        Me.BtnKunit0.Name = "BtnKunit0"
        Me.BtnKunit0.Size = New System.Drawing.Size(69, 17)
        Me.BtnKunit0.TabIndex = 0
        Me.BtnKunit0.TabStop = True
        Me.BtnKunit0.Text = "cm/sec"
        Me.BtnKunit0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(31, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "透水係数の単位(&U)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(37, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "枠線の最細線の太さ(&B)"
        '
        'TxBLineWid1
        '
        Me.TxBLineWid1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxBLineWid1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxBLineWid1.Location = New System.Drawing.Point(244, 31)
        Me.TxBLineWid1.Name = "TxBLineWid1"
        Me.TxBLineWid1.Size = New System.Drawing.Size(81, 20)
        Me.TxBLineWid1.TabIndex = 1
        Me.TxBLineWid1.Text = "0.20"
        Me.TxBLineWid1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxBLineWid1.WordWrap = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(338, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "mm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(37, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(132, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "枠線の中細線の太さ(&T)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(338, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "mm"
        '
        'TxBLineWid2
        '
        Me.TxBLineWid2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxBLineWid2.Location = New System.Drawing.Point(244, 72)
        Me.TxBLineWid2.Name = "TxBLineWid2"
        Me.TxBLineWid2.Size = New System.Drawing.Size(81, 20)
        Me.TxBLineWid2.TabIndex = 4
        Me.TxBLineWid2.Text = "0.30"
        Me.TxBLineWid2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxBLineWid2.WordWrap = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(37, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "枠線の太線(外枠)の太さ(&F)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(338, 118)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "mm"
        '
        'TxBLineWid3
        '
        Me.TxBLineWid3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TxBLineWid3.Location = New System.Drawing.Point(244, 115)
        Me.TxBLineWid3.Name = "TxBLineWid3"
        Me.TxBLineWid3.Size = New System.Drawing.Size(81, 20)
        Me.TxBLineWid3.TabIndex = 7
        Me.TxBLineWid3.Text = "0.50"
        Me.TxBLineWid3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxBLineWid3.WordWrap = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(37, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "目盛線の色(&D)"
        '
        'CmbLineCol1
        '
        Me.CmbLineCol1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLineCol1.FormattingEnabled = True
        Me.CmbLineCol1.Location = New System.Drawing.Point(244, 37)
        Me.CmbLineCol1.Name = "CmbLineCol1"
        Me.CmbLineCol1.Size = New System.Drawing.Size(121, 21)
        Me.CmbLineCol1.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxBLineWid3)
        Me.GroupBox2.Controls.Add(Me.TxBLineWid2)
        Me.GroupBox2.Controls.Add(Me.TxBLineWid1)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 97)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(416, 163)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "データシート枠線"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(37, 86)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(107, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "数値点[○]の色(&N)"
        '
        'CmbLineCol2
        '
        Me.CmbLineCol2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLineCol2.FormattingEnabled = True
        Me.CmbLineCol2.Location = New System.Drawing.Point(244, 82)
        Me.CmbLineCol2.Name = "CmbLineCol2"
        Me.CmbLineCol2.Size = New System.Drawing.Size(121, 21)
        Me.CmbLineCol2.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(37, 133)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "回帰直線の色(&R)"
        '
        'CmbLineCol3
        '
        Me.CmbLineCol3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbLineCol3.FormattingEnabled = True
        Me.CmbLineCol3.Location = New System.Drawing.Point(244, 130)
        Me.CmbLineCol3.Name = "CmbLineCol3"
        Me.CmbLineCol3.Size = New System.Drawing.Size(121, 21)
        Me.CmbLineCol3.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(37, 182)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(153, 13)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "ΔS'を示す縦横線の太さ(&V)"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(338, 182)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "mm"
        '
        'TxBLineWid4
        '
        Me.TxBLineWid4.Location = New System.Drawing.Point(244, 179)
        Me.TxBLineWid4.Name = "TxBLineWid4"
        Me.TxBLineWid4.Size = New System.Drawing.Size(81, 20)
        Me.TxBLineWid4.TabIndex = 7
        Me.TxBLineWid4.Text = "0.30"
        Me.TxBLineWid4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxBLineWid4.WordWrap = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TxBLineWid4)
        Me.GroupBox3.Controls.Add(Me.CmbLineCol3)
        Me.GroupBox3.Controls.Add(Me.CmbLineCol2)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.CmbLineCol1)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 287)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(416, 229)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "グラフ線"
        '
        'CmdBtnOK
        '
        Me.CmdBtnOK.Location = New System.Drawing.Point(183, 541)
        Me.CmdBtnOK.Name = "CmdBtnOK"
        Me.CmdBtnOK.Size = New System.Drawing.Size(98, 30)
        Me.CmdBtnOK.TabIndex = 4
        Me.CmdBtnOK.Text = "OK(&O)"
        Me.CmdBtnOK.UseVisualStyleBackColor = True
        '
        'CmdBtnCancel
        '
        Me.CmdBtnCancel.Location = New System.Drawing.Point(338, 541)
        Me.CmdBtnCancel.Name = "CmdBtnCancel"
        Me.CmdBtnCancel.Size = New System.Drawing.Size(98, 30)
        Me.CmdBtnCancel.TabIndex = 5
        Me.CmdBtnCancel.Text = "キャンセル(&C)"
        Me.CmdBtnCancel.UseVisualStyleBackColor = True
        '
        'FrmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(460, 594)
        Me.Controls.Add(Me.CmdBtnCancel)
        Me.Controls.Add(Me.CmdBtnOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FrmOption"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オプション設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents BtnKunit0 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnKunit1 As RadioButton
    Friend WithEvents Label2 As Label
    Friend WithEvents TxBLineWid1 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TxBLineWid2 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents TxBLineWid3 As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents CmbLineCol1 As ComboBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents CmbLineCol2 As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents CmbLineCol3 As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents TxBLineWid4 As TextBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents CmdBtnOK As Button
    Friend WithEvents CmdBtnCancel As Button
End Class
