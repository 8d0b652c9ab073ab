''' <summary>
''' Shows the application's version details: on load it copies assembly metadata into the form's
''' caption and labels, and its one button closes the form.
''' </summary>
Public Class FrmAbout

    Private Sub FrmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' タイトル
        Me.Text = My.Application.Info.Title & "のﾊﾞｰｼﾞｮﾝ情報"

        ' バージョン
        lblVersion.Text = "ﾊﾞｰｼﾞｮﾝ " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString

        ' 製品名
        lblTitle.Text = My.Application.Info.ProductName

        ' 説明
        lblDescription.Text = My.Application.Info.Description

        ' User
        lblUsername.Text = "User：" & My.Application.Info.CompanyName

        ' 著作権
        lblCopyright.Text = "著作権：" & My.Application.Info.Copyright
        ' The warning is fixed text, not read from assembly attributes.
        lblDisclaimer.Text = "警告：この製品は著作権法により保護されており、購入いただいた事業所以外では使用できません。"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
