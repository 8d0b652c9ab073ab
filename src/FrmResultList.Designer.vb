Imports System.ComponentModel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmResultList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmResultList))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ChkAt1mQ = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RBtnKtext2 = New System.Windows.Forms.RadioButton()
        Me.RBtnKtext1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxbHyodai = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnGeoForm = New System.Windows.Forms.Button()
        Me.BtnComment = New System.Windows.Forms.Button()
        Me.ChkClayey = New System.Windows.Forms.CheckBox()
        Me.BtnPrint = New System.Windows.Forms.Button()
        Me.BtnPSetup = New System.Windows.Forms.Button()
        Me.BtnTextFile = New System.Windows.Forms.Button()
        Me.BtnQuit = New System.Windows.Forms.Button()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.AqtOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.ClmOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.PrintIchiranhyo = New System.Drawing.Printing.PrintDocument()
        Me.SaveTextDialog = New System.Windows.Forms.SaveFileDialog()
        Me.IchiranPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.IchiranPrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.BtnContPrint = New System.Windows.Forms.Button()
        Me.ChkPreView = New System.Windows.Forms.CheckBox()
        Me.CustomDataGridView3 = New WindowsAppTest1.CustomDataGridView()
        Me.C1Button = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.C2Folder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C3FileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C4Ext = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C5Formation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C6FormBtn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CustomDataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkAt1mQ
        '
        Me.ChkAt1mQ.AutoSize = True
        Me.ChkAt1mQ.Location = New System.Drawing.Point(113, 310)
        Me.ChkAt1mQ.Name = "ChkAt1mQ"
        Me.ChkAt1mQ.Size = New System.Drawing.Size(218, 17)
        Me.ChkAt1mQ.TabIndex = 2
        Me.ChkAt1mQ.Text = "区間1m当たり換算揚水量で表示(&K)"
        Me.ChkAt1mQ.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RBtnKtext2)
        Me.GroupBox1.Controls.Add(Me.RBtnKtext1)
        Me.GroupBox1.Location = New System.Drawing.Point(407, 291)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 49)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "透水係数の指数表記(テキストファイル)"
        '
        'RBtnKtext2
        '
        Me.RBtnKtext2.AutoSize = True
        Me.RBtnKtext2.Location = New System.Drawing.Point(152, 19)
        Me.RBtnKtext2.Name = "RBtnKtext2"
        Me.RBtnKtext2.Size = New System.Drawing.Size(85, 17)
        Me.RBtnKtext2.TabIndex = 1
        Me.RBtnKtext2.Text = "1.00E-5(&E)"
        Me.RBtnKtext2.UseVisualStyleBackColor = True
        '
        'RBtnKtext1
        '
        Me.RBtnKtext1.AutoSize = True
        Me.RBtnKtext1.Checked = True
        Me.RBtnKtext1.Location = New System.Drawing.Point(21, 19)
        Me.RBtnKtext1.Name = "RBtnKtext1"
        Me.RBtnKtext1.Size = New System.Drawing.Size(106, 17)
        Me.RBtnKtext1.TabIndex = 0
        Me.RBtnKtext1.TabStop = True
        Me.RBtnKtext1.Text = "1.00×10-5(&N)"
        Me.RBtnKtext1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(110, 372)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "表題(&H)"
        '
        'TxbHyodai
        '
        Me.TxbHyodai.Location = New System.Drawing.Point(172, 369)
        Me.TxbHyodai.Name = "TxbHyodai"
        Me.TxbHyodai.Size = New System.Drawing.Size(500, 20)
        Me.TxbHyodai.TabIndex = 5
        Me.TxbHyodai.Text = "表　　簡易揚水試験結果一覧"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(172, 416)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3)
        Me.Label2.MinimumSize = New System.Drawing.Size(500, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(500, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "印刷待機中"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnGeoForm
        '
        Me.BtnGeoForm.Location = New System.Drawing.Point(68, 470)
        Me.BtnGeoForm.Name = "BtnGeoForm"
        Me.BtnGeoForm.Size = New System.Drawing.Size(122, 32)
        Me.BtnGeoForm.TabIndex = 10
        Me.BtnGeoForm.Text = "地層区分編集(&F)"
        Me.BtnGeoForm.UseVisualStyleBackColor = True
        '
        'BtnComment
        '
        Me.BtnComment.Location = New System.Drawing.Point(68, 524)
        Me.BtnComment.Name = "BtnComment"
        Me.BtnComment.Size = New System.Drawing.Size(122, 32)
        Me.BtnComment.TabIndex = 11
        Me.BtnComment.Text = "コメント文作成(&M)"
        Me.BtnComment.UseVisualStyleBackColor = True
        '
        'ChkClayey
        '
        Me.ChkClayey.AutoSize = True
        Me.ChkClayey.Location = New System.Drawing.Point(201, 533)
        Me.ChkClayey.Name = "ChkClayey"
        Me.ChkClayey.Size = New System.Drawing.Size(106, 17)
        Me.ChkClayey.TabIndex = 12
        Me.ChkClayey.Text = "粘性土地盤(&J)"
        Me.ChkClayey.UseVisualStyleBackColor = True
        '
        'BtnPrint
        '
        Me.BtnPrint.Location = New System.Drawing.Point(505, 524)
        Me.BtnPrint.Name = "BtnPrint"
        Me.BtnPrint.Size = New System.Drawing.Size(122, 32)
        Me.BtnPrint.TabIndex = 7
        Me.BtnPrint.Text = "一覧表印刷(&P)"
        Me.BtnPrint.UseVisualStyleBackColor = True
        '
        'BtnPSetup
        '
        Me.BtnPSetup.Location = New System.Drawing.Point(660, 524)
        Me.BtnPSetup.Name = "BtnPSetup"
        Me.BtnPSetup.Size = New System.Drawing.Size(122, 32)
        Me.BtnPSetup.TabIndex = 8
        Me.BtnPSetup.Text = "プリンタ設定(&S)"
        Me.BtnPSetup.UseVisualStyleBackColor = True
        '
        'BtnTextFile
        '
        Me.BtnTextFile.Location = New System.Drawing.Point(812, 524)
        Me.BtnTextFile.Name = "BtnTextFile"
        Me.BtnTextFile.Size = New System.Drawing.Size(140, 32)
        Me.BtnTextFile.TabIndex = 9
        Me.BtnTextFile.Text = "テキストファイル出力(&T)"
        Me.BtnTextFile.UseVisualStyleBackColor = True
        '
        'BtnQuit
        '
        Me.BtnQuit.Location = New System.Drawing.Point(872, 578)
        Me.BtnQuit.Name = "BtnQuit"
        Me.BtnQuit.Size = New System.Drawing.Size(80, 32)
        Me.BtnQuit.TabIndex = 15
        Me.BtnQuit.Text = "終了(&Q)"
        Me.BtnQuit.UseVisualStyleBackColor = True
        '
        'BtnClear
        '
        Me.BtnClear.Location = New System.Drawing.Point(858, 249)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(94, 32)
        Me.BtnClear.TabIndex = 1
        Me.BtnClear.Text = "全てクリア(&C)"
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'AqtOpenDialog
        '
        Me.AqtOpenDialog.Filter = "揚水試験ファイル (*.aqt)|*.aqt;*.AQT|すべてのファイル (*.*)|*.*"
        '
        'ClmOpenDialog
        '
        Me.ClmOpenDialog.Filter = "地層区分ファイル (*.CLM)|*.CLM|すべてのファイル (*.*)|*.*"
        '
        'PrintIchiranhyo
        '
        '
        'SaveTextDialog
        '
        Me.SaveTextDialog.DefaultExt = "txt"
        Me.SaveTextDialog.Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
        '
        'IchiranPreviewDialog1
        '
        Me.IchiranPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.IchiranPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.IchiranPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.IchiranPreviewDialog1.Document = Me.PrintIchiranhyo
        Me.IchiranPreviewDialog1.Enabled = True
        Me.IchiranPreviewDialog1.Icon = CType(resources.GetObject("IchiranPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.IchiranPreviewDialog1.Name = "IchiranPreviewDialog1"
        Me.IchiranPreviewDialog1.UseAntiAlias = True
        Me.IchiranPreviewDialog1.Visible = False
        '
        'IchiranPrintDialog1
        '
        Me.IchiranPrintDialog1.Document = Me.PrintIchiranhyo
        Me.IchiranPrintDialog1.UseEXDialog = True
        '
        'BtnContPrint
        '
        Me.BtnContPrint.Location = New System.Drawing.Point(68, 578)
        Me.BtnContPrint.Name = "BtnContPrint"
        Me.BtnContPrint.Size = New System.Drawing.Size(168, 32)
        Me.BtnContPrint.TabIndex = 13
        Me.BtnContPrint.Text = "データシート連続印刷(&R)"
        Me.BtnContPrint.UseVisualStyleBackColor = True
        '
        'ChkPreView
        '
        Me.ChkPreView.AutoSize = True
        Me.ChkPreView.Checked = True
        Me.ChkPreView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPreView.Location = New System.Drawing.Point(252, 587)
        Me.ChkPreView.Name = "ChkPreView"
        Me.ChkPreView.Size = New System.Drawing.Size(112, 17)
        Me.ChkPreView.TabIndex = 14
        Me.ChkPreView.Text = "プレビューする(&V)"
        Me.ChkPreView.UseVisualStyleBackColor = True
        '
        'CustomDataGridView3
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomDataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CustomDataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomDataGridView3.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C1Button, Me.C2Folder, Me.C3FileName, Me.C4Ext, Me.C5Formation, Me.C6FormBtn})
        Me.CustomDataGridView3.Location = New System.Drawing.Point(24, 22)
        Me.CustomDataGridView3.Name = "CustomDataGridView3"
        Me.CustomDataGridView3.RowTemplate.Height = 25
        Me.CustomDataGridView3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CustomDataGridView3.Size = New System.Drawing.Size(928, 221)
        Me.CustomDataGridView3.TabIndex = 0
        '
        'C1Button
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.NullValue = "参照"
        Me.C1Button.DefaultCellStyle = DataGridViewCellStyle2
        Me.C1Button.HeaderText = "ボタン"
        Me.C1Button.Name = "C1Button"
        Me.C1Button.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C1Button.Text = "参照"
        Me.C1Button.Width = 70
        '
        'C2Folder
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.C2Folder.DefaultCellStyle = DataGridViewCellStyle3
        Me.C2Folder.HeaderText = "フォルダ"
        Me.C2Folder.Name = "C2Folder"
        Me.C2Folder.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C2Folder.Width = 250
        '
        'C3FileName
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.C3FileName.DefaultCellStyle = DataGridViewCellStyle4
        Me.C3FileName.HeaderText = "ファイル名(連番除く)"
        Me.C3FileName.Name = "C3FileName"
        Me.C3FileName.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C3FileName.Width = 150
        '
        'C4Ext
        '
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        DataGridViewCellStyle5.NullValue = "00～99.aqt"
        Me.C4Ext.DefaultCellStyle = DataGridViewCellStyle5
        Me.C4Ext.HeaderText = "拡張子"
        Me.C4Ext.Name = "C4Ext"
        Me.C4Ext.ReadOnly = True
        Me.C4Ext.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C4Ext.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.C4Ext.Width = 80
        '
        'C5Formation
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.C5Formation.DefaultCellStyle = DataGridViewCellStyle6
        Me.C5Formation.HeaderText = "地層区分ファイル"
        Me.C5Formation.Name = "C5Formation"
        Me.C5Formation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C5Formation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.C5Formation.Width = 250
        '
        'C6FormBtn
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = "参照"
        Me.C6FormBtn.DefaultCellStyle = DataGridViewCellStyle7
        Me.C6FormBtn.HeaderText = "場所"
        Me.C6FormBtn.Name = "C6FormBtn"
        Me.C6FormBtn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.C6FormBtn.Text = "参照"
        Me.C6FormBtn.Width = 60
        '
        'FrmResultList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(987, 627)
        Me.Controls.Add(Me.BtnQuit)
        Me.Controls.Add(Me.BtnTextFile)
        Me.Controls.Add(Me.BtnPSetup)
        Me.Controls.Add(Me.BtnPrint)
        Me.Controls.Add(Me.BtnContPrint)
        Me.Controls.Add(Me.BtnComment)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.BtnGeoForm)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxbHyodai)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ChkPreView)
        Me.Controls.Add(Me.ChkClayey)
        Me.Controls.Add(Me.ChkAt1mQ)
        Me.Controls.Add(Me.CustomDataGridView3)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FrmResultList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "試験結果一覧表"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CustomDataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CustomDataGridView3 As WindowsAppTest1.CustomDataGridView
    Friend WithEvents ChkAt1mQ As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RBtnKtext2 As RadioButton
    Friend WithEvents RBtnKtext1 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TxbHyodai As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents BtnGeoForm As Button
    Friend WithEvents BtnComment As Button
    Friend WithEvents ChkClayey As CheckBox
    Friend WithEvents BtnPrint As Button
    Friend WithEvents BtnPSetup As Button
    Friend WithEvents BtnTextFile As Button
    Friend WithEvents BtnQuit As Button
    Friend WithEvents BtnClear As Button
    Friend WithEvents AqtOpenDialog As OpenFileDialog
    Friend WithEvents ClmOpenDialog As OpenFileDialog
    Friend WithEvents C1Button As DataGridViewButtonColumn
    Friend WithEvents C2Folder As DataGridViewTextBoxColumn
    Friend WithEvents C3FileName As DataGridViewTextBoxColumn
    Friend WithEvents C4Ext As DataGridViewTextBoxColumn
    Friend WithEvents C5Formation As DataGridViewTextBoxColumn
    Friend WithEvents C6FormBtn As DataGridViewButtonColumn
    Friend WithEvents PrintIchiranhyo As PrintDocument
    Friend WithEvents SaveTextDialog As SaveFileDialog
    Friend WithEvents IchiranPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents BtnContPrint As Button
    Friend WithEvents ChkPreView As CheckBox
    Friend WithEvents IchiranPrintDialog1 As PrintDialog
End Class
