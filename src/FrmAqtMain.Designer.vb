<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAqtMain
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
        Me.LblTest = New System.Windows.Forms.Label()
        Me.BtnOpen = New System.Windows.Forms.Button()
        Me.BtnSaveAs = New System.Windows.Forms.Button()
        Me.BtnDSPrint = New System.Windows.Forms.Button()
        Me.BtnResultList = New System.Windows.Forms.Button()
        Me.BtnOption = New System.Windows.Forms.Button()
        Me.BtnReadme = New System.Windows.Forms.Button()
        Me.BtnAbout = New System.Windows.Forms.Button()
        Me.BtnQuit = New System.Windows.Forms.Button()
        Me.PrintDataSheet1 = New System.Drawing.Printing.PrintDocument()
        Me.DSPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.AqtOpenDialog = New System.Windows.Forms.OpenFileDialog()
        Me.AqtSaveDialog = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'LblTest
        '
        Me.LblTest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblTest.Location = New System.Drawing.Point(24, 22)
        Me.LblTest.Name = "LblTest"
        Me.LblTest.Size = New System.Drawing.Size(452, 78)
        Me.LblTest.TabIndex = 8
        Me.LblTest.Text = "試験ファイルを開いてください。"
        Me.LblTest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BtnOpen
        '
        Me.BtnOpen.Location = New System.Drawing.Point(24, 130)
        Me.BtnOpen.Name = "BtnOpen"
        Me.BtnOpen.Size = New System.Drawing.Size(140, 32)
        Me.BtnOpen.TabIndex = 0
        Me.BtnOpen.Text = "ファイルを開く(&O)"
        Me.BtnOpen.UseVisualStyleBackColor = True
        '
        'BtnSaveAs
        '
        Me.BtnSaveAs.Location = New System.Drawing.Point(180, 130)
        Me.BtnSaveAs.Name = "BtnSaveAs"
        Me.BtnSaveAs.Size = New System.Drawing.Size(140, 32)
        Me.BtnSaveAs.TabIndex = 1
        Me.BtnSaveAs.Text = "名前を付けて保存(&A)"
        Me.BtnSaveAs.UseVisualStyleBackColor = True
        '
        'BtnDSPrint
        '
        Me.BtnDSPrint.Location = New System.Drawing.Point(336, 130)
        Me.BtnDSPrint.Name = "BtnDSPrint"
        Me.BtnDSPrint.Size = New System.Drawing.Size(140, 32)
        Me.BtnDSPrint.TabIndex = 2
        Me.BtnDSPrint.Text = "データシート印刷(&P)"
        Me.BtnDSPrint.UseVisualStyleBackColor = True
        '
        'BtnResultList
        '
        Me.BtnResultList.Location = New System.Drawing.Point(24, 190)
        Me.BtnResultList.Name = "BtnResultList"
        Me.BtnResultList.Size = New System.Drawing.Size(140, 32)
        Me.BtnResultList.TabIndex = 3
        Me.BtnResultList.Text = "試験結果一覧表(&L)"
        Me.BtnResultList.UseVisualStyleBackColor = True
        '
        'BtnOption
        '
        Me.BtnOption.Location = New System.Drawing.Point(180, 190)
        Me.BtnOption.Name = "BtnOption"
        Me.BtnOption.Size = New System.Drawing.Size(140, 32)
        Me.BtnOption.TabIndex = 4
        Me.BtnOption.Text = "オプション(&T)"
        Me.BtnOption.UseVisualStyleBackColor = True
        '
        'BtnReadme
        '
        Me.BtnReadme.Location = New System.Drawing.Point(336, 190)
        Me.BtnReadme.Name = "BtnReadme"
        Me.BtnReadme.Size = New System.Drawing.Size(140, 32)
        Me.BtnReadme.TabIndex = 5
        Me.BtnReadme.Text = "使用方法(&H)"
        Me.BtnReadme.UseVisualStyleBackColor = True
        '
        'BtnAbout
        '
        Me.BtnAbout.Location = New System.Drawing.Point(24, 240)
        Me.BtnAbout.Name = "BtnAbout"
        Me.BtnAbout.Size = New System.Drawing.Size(140, 32)
        Me.BtnAbout.TabIndex = 6
        Me.BtnAbout.Text = "バージョン情報(&V)"
        Me.BtnAbout.UseVisualStyleBackColor = True
        '
        'BtnQuit
        '
        Me.BtnQuit.Location = New System.Drawing.Point(396, 240)
        Me.BtnQuit.Name = "BtnQuit"
        Me.BtnQuit.Size = New System.Drawing.Size(80, 32)
        Me.BtnQuit.TabIndex = 7
        Me.BtnQuit.Text = "終了(&Q)"
        Me.BtnQuit.UseVisualStyleBackColor = True
        '
        'PrintDataSheet1
        '
        '
        'DSPreviewDialog1
        '
        Me.DSPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.DSPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.DSPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.DSPreviewDialog1.Document = Me.PrintDataSheet1
        Me.DSPreviewDialog1.Enabled = True
        Me.DSPreviewDialog1.Name = "DSPreviewDialog1"
        Me.DSPreviewDialog1.UseAntiAlias = True
        Me.DSPreviewDialog1.Visible = False
        '
        'AqtOpenDialog
        '
        Me.AqtOpenDialog.Filter = "揚水試験ファイル (*.aqt)|*.aqt;*.AQT|すべてのファイル (*.*)|*.*"
        '
        'AqtSaveDialog
        '
        Me.AqtSaveDialog.DefaultExt = "aqt"
        Me.AqtSaveDialog.Filter = "揚水試験ファイル (*.aqt)|*.aqt"
        '
        'FrmAqtMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(500, 294)
        Me.Controls.Add(Me.BtnQuit)
        Me.Controls.Add(Me.BtnAbout)
        Me.Controls.Add(Me.BtnReadme)
        Me.Controls.Add(Me.BtnOption)
        Me.Controls.Add(Me.BtnResultList)
        Me.Controls.Add(Me.BtnDSPrint)
        Me.Controls.Add(Me.BtnSaveAs)
        Me.Controls.Add(Me.BtnOpen)
        Me.Controls.Add(Me.LblTest)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FrmAqtMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmAqtMain"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LblTest As Label
    Friend WithEvents BtnOpen As Button
    Friend WithEvents BtnSaveAs As Button
    Friend WithEvents BtnDSPrint As Button
    Friend WithEvents BtnResultList As Button
    Friend WithEvents BtnOption As Button
    Friend WithEvents BtnReadme As Button
    Friend WithEvents BtnAbout As Button
    Friend WithEvents BtnQuit As Button
    Friend WithEvents PrintDataSheet1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents DSPreviewDialog1 As PrintPreviewDialog
    Friend WithEvents AqtOpenDialog As OpenFileDialog
    Friend WithEvents AqtSaveDialog As SaveFileDialog
End Class
