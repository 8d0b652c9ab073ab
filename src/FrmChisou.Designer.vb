Imports System.ComponentModel
Imports WindowsAppTest1.AqtModule1

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChisou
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
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxBChisoFile = New System.Windows.Forms.TextBox()
        Me.BtnClear = New System.Windows.Forms.Button()
        Me.BtnIns = New System.Windows.Forms.Button()
        Me.BtnDel = New System.Windows.Forms.Button()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.BtnSaveAs = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.BtnQuit = New System.Windows.Forms.Button()
        Me.OpenClmFileDlg1 = New System.Windows.Forms.OpenFileDialog()
        Me.CustomDGVChisou4 = New WindowsAppTest1.CustomDataGridView()
        Me.SaveClmFileDlg1 = New System.Windows.Forms.SaveFileDialog()
        Me.C1Dept = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C2FmName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        CType(Me.CustomDGVChisou4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "地層区分ファイル名"
        '
        'TxBChisoFile
        '
        Me.TxBChisoFile.Location = New System.Drawing.Point(173, 26)
        Me.TxBChisoFile.Name = "TxBChisoFile"
        Me.TxBChisoFile.ReadOnly = True
        Me.TxBChisoFile.Size = New System.Drawing.Size(385, 20)
        Me.TxBChisoFile.TabIndex = 1
        '
        'BtnClear
        '
        Me.BtnClear.Location = New System.Drawing.Point(42, 311)
        Me.BtnClear.Name = "BtnClear"
        Me.BtnClear.Size = New System.Drawing.Size(90, 29)
        Me.BtnClear.TabIndex = 5
        Me.BtnClear.Text = "クリア(&C)"
        Me.BtnClear.UseVisualStyleBackColor = True
        '
        'BtnIns
        '
        Me.BtnIns.Location = New System.Drawing.Point(355, 311)
        Me.BtnIns.Name = "BtnIns"
        Me.BtnIns.Size = New System.Drawing.Size(90, 29)
        Me.BtnIns.TabIndex = 3
        Me.BtnIns.Text = "1行挿入(&I)"
        Me.BtnIns.UseVisualStyleBackColor = True
        '
        'BtnDel
        '
        Me.BtnDel.Location = New System.Drawing.Point(469, 311)
        Me.BtnDel.Name = "BtnDel"
        Me.BtnDel.Size = New System.Drawing.Size(90, 29)
        Me.BtnDel.TabIndex = 4
        Me.BtnDel.Text = "1行削除(&D)"
        Me.BtnDel.UseVisualStyleBackColor = True
        '
        'BtnOpen
        '
        Me.BtnOpen.Location = New System.Drawing.Point(42, 365)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(122, 29)
        Me.BtnOpen.TabIndex = 6
        Me.BtnOpen.Text = "ファイルを開く(&O)"
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'BtnSaveAs
        '
        Me.BtnSaveAs.Location = New System.Drawing.Point(280, 365)
        Me.BtnSaveAs.Name = "BtnSaveAs"
        Me.BtnSaveAs.Size = New System.Drawing.Size(149, 29)
        Me.BtnSaveAs.TabIndex = 7
        Me.BtnSaveAs.Text = "名前を付けて保存(&N)"
        Me.BtnSaveAs.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(448, 365)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(111, 29)
        Me.BtnSave.TabIndex = 8
        Me.BtnSave.Text = "上書保存(&S)"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'BtnQuit
        '
        Me.BtnQuit.Location = New System.Drawing.Point(475, 405)
        Me.BtnQuit.Name = "BtnQuit"
        Me.BtnQuit.Size = New System.Drawing.Size(84, 29)
        Me.BtnQuit.TabIndex = 9
        Me.BtnQuit.Text = "閉じる(&Q)"
        Me.BtnQuit.UseVisualStyleBackColor = True
        '
        'OpenClmFileDlg1
        '
        Me.OpenClmFileDlg1.FileName = "OpenFileDialog1"
        '
        'CustomDGVChisou4
        '
        Me.CustomDGVChisou4.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomDGVChisou4.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CustomDGVChisou4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CustomDGVChisou4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C1Dept, Me.C2FmName})
        Me.CustomDGVChisou4.Location = New System.Drawing.Point(43, 67)
        Me.CustomDGVChisou4.Name = "CustomDGVChisou4"
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CustomDGVChisou4.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.CustomDGVChisou4.RowTemplate.Height = 21
        Me.CustomDGVChisou4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.CustomDGVChisou4.ShowCellToolTips = False
        Me.CustomDGVChisou4.Size = New System.Drawing.Size(516, 228)
        Me.CustomDGVChisou4.TabIndex = 2
        '
        'C1Dept
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.C1Dept.DefaultCellStyle = DataGridViewCellStyle12
        Me.C1Dept.HeaderText = "深度(m)"
        Me.C1Dept.Name = "C1Dept"
        '
        'C2FmName
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.C2FmName.DefaultCellStyle = DataGridViewCellStyle13
        Me.C2FmName.DisplayStyleForCurrentCellOnly = True
        Me.C2FmName.HeaderText = "地層名"
        Me.C2FmName.MaxDropDownItems = 20
        Me.C2FmName.Name = "C2FmName"
        Me.C2FmName.Width = 350
        '
        'FrmChisou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 447)
        Me.Controls.Add(Me.BtnQuit)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.BtnSaveAs)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.BtnDel)
        Me.Controls.Add(Me.BtnIns)
        Me.Controls.Add(Me.BtnClear)
        Me.Controls.Add(Me.CustomDGVChisou4)
        Me.Controls.Add(Me.TxBChisoFile)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FrmChisou"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "地層区分の編集"
        CType(Me.CustomDGVChisou4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TxBChisoFile As TextBox
    Friend WithEvents CustomDGVChisou4 As CustomDataGridView
    Friend WithEvents BtnClear As Button
    Friend WithEvents BtnIns As Button
    Friend WithEvents BtnDel As Button
    Friend WithEvents BtnOpen As Button
    Friend WithEvents BtnSaveAs As Button
    Friend WithEvents BtnSave As Button
    Friend WithEvents BtnQuit As Button
    Friend WithEvents OpenClmFileDlg1 As OpenFileDialog
    Friend WithEvents SaveClmFileDlg1 As SaveFileDialog
    Friend WithEvents C1Dept As DataGridViewTextBoxColumn
    Friend WithEvents C2FmName As DataGridViewComboBoxColumn
End Class
