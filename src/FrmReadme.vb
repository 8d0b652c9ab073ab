Option Explicit On
Public Class FrmReadme
    Dim openFile As String
    Dim fileNum As Short
    Dim helpTxt As String
    Dim temp As String
    Dim Howtofile As String
    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    Private Sub FrmReadme_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title & "の使用方法"
        ' SiyoubanFlg equal to 1 picks the trial text; any other value picks the readme. The name
        ' is appended straight to DefDirTxt, so that path must end with a separator.
        If SiyoubanFlg = 1 Then
            Howtofile = "AQT2tryme.txt"
        Else
            Howtofile = "AQT2readme.txt"
        End If
        'ウィンドウ
        TxbHelpStr.Text = ""
        '最初に読み込むファイル
        openFile = DefDirTxt & Howtofile
        '読み込むファイルがあれば読み込む
        If System.IO.File.Exists(openFile) Then
            ' The same free file number must be used by FileOpen, EOF, LineInput and FileClose.
            fileNum = CShort(FreeFile())
            ' LineInput drops line breaks, so each line gets vbCrLf added back.
            helpTxt = ""
            'ファイルを開く
            FileOpen(fileNum, openFile, OpenMode.Input)
            'EOF　(End Of File)　ファイルの終わりに達した場合、Trueを返す。
            Do Until EOF(fileNum) = True
                'データの読み取り
                'LineInput は行の意味ではなく 改行を認識する という意味
                temp = LineInput(fileNum)
                '一度に表示する文字列に追加
                helpTxt = helpTxt & temp & vbCrLf
            Loop
            'ファイルを閉じる
            FileClose(fileNum)
        Else
            ' If the file is missing, the help box shows this message instead of raising an error.
            helpTxt = Howtofile & "ファイルがありません。" & vbCrLf & _
                        "EasyAQT2.exeと同じフォルダに" & Howtofile & "ファイルをコピーしてください。"
        End If
        'ウィンドウに値を設定
        TxbHelpStr.Text = helpTxt
        BtnClose.Focus()
    End Sub
End Class
