Imports System.Windows.Forms

Public Class DialogTests

    ''' <summary>
    ''' Each test instance creates its own fresh temporary folder, and the folder ends in a
    ''' separator, so file names are joined to it by plain concatenation.
    ''' </summary>
    Private ReadOnly Dir As String = NewFolder()

    <Fact>
    Sub StratumEditor_OpensEditsAndSavesAStratumFile()
        ' DefDirTxt and TyujoName are shared module state, so they are set before the form is
        ' created.
        DefDirTxt = Dir
        TyujoName = WriteFile(Dir, "S.CLM", "11,""粘性土""", "15,""砂質土""", "20,""礫混り土""")
        Dim edit As New FrmChisou()
        edit.Show()
        ' The answer is armed before the click because the click blocks inside the dialog's modal
        ' loop, where the timer then fires.
        AnswerFileDialog(TyujoName)
        edit.BtnOpen.PerformClick()
        ' Three stratum lines plus the grid's new row make four rows; column 1 holds the name and
        ' column 0 the number that starts each line.
        Assert.Equal(4, edit.CustomDGVChisou4.Rows.Count)
        Assert.Equal("砂質土", edit.CustomDGVChisou4.Rows(1).Cells(1).Value)

        ' The value 15 becomes 16.5, and the expected second line shows that the save writes it as
        ' 16.5.
        edit.CustomDGVChisou4.Rows(1).Cells(0).Value = 16.5F
        edit.BtnSave.PerformClick()
        edit.Close()

        Assert.Equal({"11,""粘性土""", "16.5,""砂質土""", "20,""礫混り土"""}, File.ReadAllLines(Dir & "S.CLM"))
        ' The names used last come first in the editor's list.
        Assert.Equal({"""礫混り土""", """砂質土""", """粘性土"""}, File.ReadAllLines(Dir & "GWCITEM.TXT").Take(3))

        ' Another extension becomes CLM, in the chosen folder, whose name holds a dot.
        Assert.Contains(".", Path.GetFileName(Dir.TrimEnd(Path.DirectorySeparatorChar)))
        edit = New FrmChisou()
        edit.Show()
        AnswerFileDialog(Dir & "new.txt")
        edit.BtnSaveAs.PerformClick()
        edit.Close()
        ' The answer new.txt comes back with its extension replaced, as new.CLM.
        Assert.True(File.Exists(Dir & "new.CLM"))
    End Sub

    <Fact>
    Sub StratumEditor_ATypedNewNameJoinsTheListWhenTheEditEnds()
        DefDirTxt = Dir
        Dim edit As New FrmChisou()
        edit.Show()
        Dim grid = edit.CustomDGVChisou4
        grid.CurrentCell = grid.Rows(0).Cells(1)
        grid.BeginEdit(True)
        ' Text typed into the editing control gives a name that is not yet among the combo box
        ' items.
        grid.EditingControl.Text = "シルト"
        ' A message box of the editor's Catch is closed, so that the fault fails the test.
        Dim t As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler t.Tick, Sub() CloseMessageBoxes()
        ' EndEdit commits synchronously; DoEvents then drains queued messages before the timer is
        ' disposed.
        Assert.True(grid.EndEdit())
        Application.DoEvents()
        t.Dispose()

        Assert.Equal("シルト", grid.Rows(0).Cells(1).Value)
        ' The new name is expected at index 0, the same most-recent-first order that the saved
        ' list shows in the first test.
        Assert.Equal("シルト", CType(grid.Columns(1), DataGridViewComboBoxColumn).Items(0))
        edit.Close()
    End Sub

    <Fact>
    Sub Options_MetresPerSecondGiveAHundredthOfK()
        Dim main As New FrmAqtMain()
        main.Show()
        Dim opt As New FrmOption()
        opt.Show()
        opt.BtnKunit1.Checked = True
        opt.CmbLineCol1.Text = "12 明るい赤"
        ' A width box left empty, or with text that is no number, gives width 0.
        opt.TxBLineWid1.Text = ""
        opt.TxBLineWid2.Focus()
        opt.TxBLineWid2.Text = "abc"
        opt.TxBLineWid3.Focus()
        ' Moving focus away from the box validates it and rewrites abc as 0.00.
        Assert.Equal("0.00", opt.TxBLineWid2.Text)
        opt.CmdBtnOK.PerformClick()
        ' The first unit button gives flgKUnit 1, and GCol(1) takes 12 from the number that leads
        ' the colour text.
        Assert.Equal({1S, 12S}, {flgKUnit, GCol(1)})
        Assert.Equal({0.0F, 0.0F}, {PLWid2(1), PLWid2(2)})

        main.OpenTest(WriteHandMadeTest(Dir, "K.AQT", "B"))
        ' flgKUnit is reset so later tests start from 0; LblTest was already set by OpenTest, so
        ' 3.06×10-3 cm/sec divided by 100 shows as 3.06×10-5 m/sec.
        flgKUnit = 0
        main.Close()
        Assert.EndsWith("k = 3.06×10-5 m/sec", main.LblTest.Text)
    End Sub

    <Fact>
    Sub Usage_ShowsTheTextBesideTheProgram()
        Dim main As New FrmAqtMain()
        main.Show()
        Dim readme As New FrmReadme()
        readme.Show()
        ' The usage text is read with the main window open.
        Assert.StartsWith("簡易揚水試験　使用方法", readme.TxbHelpStr.Text)
        readme.Close()
        main.Close()
    End Sub
End Class
