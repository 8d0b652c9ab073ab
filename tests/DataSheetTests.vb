Imports System.Drawing.Printing

Public Class DataSheetTests

    Private ReadOnly Dir As String = NewFolder()

    <Fact>
    Sub ContinuousPrint_FromTheList_GivesOneSheetPerNumberedFile()
        WriteHandMadeTest(Dir, "BOR00.AQT", "B-1")
        WriteHandMadeTest(Dir, "BOR01.AQT", "B-2")
        Dim main As FrmAqtMain = Global.WindowsAppTest1.My.MyProject.Forms.FrmAqtMain
        main.Show()
        DefDirTxt = Dir
        Dim preview As New PreviewPrintController()
        main.PrintDataSheet1.PrintController = preview

        Dim list As New FrmResultList()
        list.Show()
        list.CustomDataGridView3.Rows.Add(Nothing, Dir, "BOR")
        list.ChkPreView.Checked = False
        list.BtnContPrint.PerformClick()
        list.Close()
        main.Close()

        Assert.Equal(2, preview.GetPreviewPageInfo().Length)
        Assert.Equal(1, pageCount)
        ' The second sheet read and computed the second file.
        Assert.Equal({"B-2", "3.06", "-3"}, {BorNoTxt, K88, KEX})
    End Sub

    <Fact>
    Sub OpenTest_ShowsTheTestAndItsCoefficient()
        Dim main As New FrmAqtMain()
        main.Show()
        main.OpenTest(WriteHandMadeTest(Dir, "O.AQT", "B-7"))
        Assert.Equal("孔番：B-7　　試験深度：10.00～12.00 (GL-m)" & vbCrLf & "Q = 20.00 l/min　　k = 3.06×10-3 cm/sec",
                     main.LblTest.Text)
        main.Close()
    End Sub

    ''' <summary>
    ''' Drawdowns of 100 * log10(t/t') - 45 cm at t/t' = 16, 8, 4: the fitted line runs from below
    ''' the graph (0 to 80 cm) at t/t' = 1 to above it at 100, so ΔS' stands on the second decade,
    ''' from 55 cm at t/t' = 10. At t/t' = 15 its horizontal segment lies 30 + 133 - 95 * 55 / 80 mm
    ''' from the page's top and 25 + 15 + 75 * log10(15) mm from its left, between grid lines.
    ''' A preview page has 100 pixels an inch.
    ''' </summary>
    <Fact>
    Sub DataSheet_ShowsDeltaSWhereTheLineLeavesTheGraph()
        Dim main As New FrmAqtMain()
        main.Show()
        main.OpenTest(WriteFile(Dir, "D.AQT", """AQT002"",""""", """B"",10,12,5,4.5", "2,3,0,3", "0,"""","""",""""",
                                """re"",""se"",""r"",""ve""", """""", "0,0", "105,2100", "7,5.7541,0", "15,5.4531,0", "35,5.1521,0"))
        Dim preview As New PreviewPrintController()
        main.PrintDataSheet1.PrintController = preview
        flgCont = 0
        main.PrintDataSheet1.Print()
        main.Close()

        Dim page As Drawing.Bitmap = preview.GetPreviewPageInfo()(0).Image
        Dim x As Integer = (40 + 75 * Math.Log10(15)) / 25.4 * 100
        Dim y As Integer = (30 + 133 - 95 * 55 / 80) / 25.4 * 100
        Assert.Contains({-1, 0, 1}, Function(d) page.GetPixel(x, y + d).GetBrightness() < 0.5)
    End Sub

    <Fact>
    Sub OpenAndSave_TurnsAnAQTM01FileIntoAQT002WithTheSameReadings()
        Dim main As New FrmAqtMain()
        main.Show()
        ' An AQTM01 file keeps the Keisan, NN99, Chosamei and kiji set before, here as at start.
        Keisan = 0
        NN99 = 4
        Chosamei = Nothing
        kiji = Nothing
        main.OpenTest(WriteFile(Dir, "M.AQT", "AQTM01", "B-8", "深度", "10 12", "水位", "5 4.5", "揚水",
                                "50 1000", "105 1100", "WL", "7 6.2", "15 5.9", "35 5.6", "105 5.3", "E"))
        main.SaveTest(Dir & "M2.AQT")
        main.Close()
        Dim saved() As String = {Qtxt, K88, KEX}
        Array.Clear(wwl2, 0, wwl2.Length)

        ReadFile(Dir & "M2.AQT")
        Assert.Equal("AQT002", FileVer)
        Assert.Equal({"B-8", "", ""}, {BorNoTxt, Chosamei, kiji})
        Assert.Equal({10.0F, 12.0F, 5.0F, 4.5F}, {Dp1, Dp2, W0, W1})
        Assert.Equal({2, 4}, {N1, N2})
        Assert.Equal({50.0F, 1000.0F, 105.0F, 1100.0F}, {qt1(1), qq1(1), qt1(2), qq1(2)})
        Assert.Equal({105.0F, 5.3F}, {wt2(4), wwl2(4)})
        Assert.Equal({"20.00", "3.06", "-3"}, saved)
        Assert.Equal(saved, {Qtxt, K88, KEX})
    End Sub
End Class
