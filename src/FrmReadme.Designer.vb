<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReadme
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
        Me.TxbHelpStr = New System.Windows.Forms.TextBox()
        Me.BtnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxbHelpStr
        '
        Me.TxbHelpStr.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TxbHelpStr.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.TxbHelpStr.Location = New System.Drawing.Point(14, 13)
        Me.TxbHelpStr.Multiline = True
        Me.TxbHelpStr.Name = "TxbHelpStr"
        Me.TxbHelpStr.ReadOnly = True
        Me.TxbHelpStr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxbHelpStr.Size = New System.Drawing.Size(682, 383)
        Me.TxbHelpStr.TabIndex = 1
        '
        'BtnClose
        '
        Me.BtnClose.Location = New System.Drawing.Point(297, 412)
        Me.BtnClose.Name = "BtnClose"
        Me.BtnClose.Size = New System.Drawing.Size(94, 35)
        Me.BtnClose.TabIndex = 0
        Me.BtnClose.Text = "閉じる(&Q)"
        Me.BtnClose.UseVisualStyleBackColor = True
        '
        'FrmReadme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(713, 459)
        Me.Controls.Add(Me.BtnClose)
        Me.Controls.Add(Me.TxbHelpStr)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "FrmReadme"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EasyAQTの使い方"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TxbHelpStr As Windows.Forms.TextBox
    Friend WithEvents BtnClose As Windows.Forms.Button
End Class
