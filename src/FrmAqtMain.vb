Public Class FrmAqtMain

    ''' <summary>
    ''' Sets the shared state that the other forms read: the settings folder beside the program,
    ''' the units of k, the data-sheet line widths in mm and the user.
    ''' </summary>
    Private Sub FrmAqtMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.Title

        DefDirTxt = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar

        txtKUnit(0) = "cm/sec"
        txtKUnit(1) = "m/sec"
        valKUnit(0) = 1
        valKUnit(1) = 0.01

        PLWid2(1) = 0.2
        PLWid2(2) = 0.3
        PLWid2(3) = 0.5
        PLWid2(4) = 0.3

        ProgOwner = My.Application.Info.CompanyName
    End Sub

    Private Sub BtnResultList_Click(sender As Object, e As EventArgs) Handles BtnResultList.Click
        FrmResultList.ShowDialog()
    End Sub

    Private Sub BtnOption_Click(sender As Object, e As EventArgs) Handles BtnOption.Click
        FrmOption.ShowDialog()
    End Sub

    Private Sub BtnReadme_Click(sender As Object, e As EventArgs) Handles BtnReadme.Click
        FrmReadme.ShowDialog()
    End Sub

    Private Sub BtnAbout_Click(sender As Object, e As EventArgs) Handles BtnAbout.Click
        FrmAbout.ShowDialog()
    End Sub

    Private Sub BtnQuit_Click(sender As Object, e As EventArgs) Handles BtnQuit.Click
        Me.Close()
    End Sub
End Class
