Imports System.Drawing.Printing
Imports System.Windows.Forms

Public Class ResultListTests

    Private ReadOnly Dir As String = NewFolder()

    <Fact>
    Sub ClosingAndOpening_BringsBackTheTitleAndTheRowsWithAFileName()
        DefDirTxt = Dir
        Dim list As New FrmResultList()
        list.Show()
        list.TxbHyodai.Text = "表　テスト一覧"
        ' Cells 1, 2 and 4 hold the folder, the base name and the stratum file; the second row has
        ' an empty base name.
        list.CustomDataGridView3.Rows.Add(Nothing, "\data\a\", "ABC", Nothing, "\data\a\ABC.CLM")
        list.CustomDataGridView3.Rows.Add(Nothing, "\data\b\", "")
        list.CustomDataGridView3.Rows.Add(Nothing, "\data\c\", "XY")
        list.Close()

        list = New FrmResultList()
        list.Show()
        Dim rows = list.CustomDataGridView3.Rows
        Assert.Equal("表　テスト一覧", list.TxbHyodai.Text)
        ' Two saved rows and the grid's new row.
        Assert.Equal(3, rows.Count)
        ' The row with an empty base name is not restored, so the third added row comes back at
        ' index 1.
        Assert.Equal({"\data\a\", "ABC", "\data\a\ABC.CLM"}, {rows(0).Cells(1).Value, rows(0).Cells(2).Value, rows(0).Cells(4).Value})
        ' A row saved without a stratum path reads back as an empty string, not Nothing.
        Assert.Equal({"\data\c\", "XY", ""}, {rows(1).Cells(1).Value, rows(1).Cells(2).Value, rows(1).Cells(4).Value})
        list.Close()
    End Sub

    <Theory>
    <InlineData(80, 3)>
    <InlineData(38, 1)>
    Sub ListTable_PrintsThirtyEightRowsAPage(rowCount As Short, pages As Integer)
        Dim list As New FrmResultList()
        ' All nine columns of every row get text, so each printed line has content.
        For i = 0 To rowCount - 1
            For k = 0 To 8
                TxtLine(k, i) = "1.00"
            Next
        Next
        ' The state ListPrint leaves before its preview.
        DataKazu = rowCount
        PgLine = 38
        ' MaxPage rounds up: 80 rows give Int(79/38)+1 = 3 pages, and 38 rows give Int(37/38)+1 =
        ' 1 page.
        MaxPage = Int((DataKazu - 1) / PgLine) + 1
        pageCount = 1
        ' The preview controller keeps the pages in memory instead of sending them to a printer,
        ' so the page count can be read back.
        Dim preview As New PreviewPrintController()
        list.PrintIchiranhyo.PrintController = preview
        list.PrintIchiranhyo.Print()

        Assert.Equal(pages, preview.GetPreviewPageInfo().Length)
        ' The page handler must leave pageCount at 1 after its last page.
        Assert.Equal(1, pageCount)
        list.Dispose()
    End Sub
    ''' <summary>
    ''' Two numbered tests of the hand-made data (k = 3.06E-3 and 2.19E-3 cm/sec) and a stratum file.
    ''' </summary>
    Private Function ListWithTwoTests() As FrmResultList
        ' Each entry gives a file number, top and bottom depths, and the volume on the 105 line;
        ' 2100/105 = 20.000 and 1500/105 = 14.286 are the expected rates.
        For Each t In {"00,10,12,2100", "01,14,16,1500"}
            Dim v() As String = t.Split(","c)
            WriteFile(Dir, "BOR" & v(0) & ".AQT", """AQT002"",""調査""", """B-1""," & v(1) & "," & v(2) & ",5,4.5",
                      "2,4,0,4", "0,"""","""",""""", """re"",""se"",""r"",""ve""", """""", "0,0", "105," & v(3),
                      "7,6.2,0", "15,5.9,0", "35,5.6,0", "105,5.3,0")
        Next
        ' The boundaries 11, 15 and 20 put interval 10–12 across the first two names and interval
        ' 14–16 across the second and third, as the expected rows show.
        WriteFile(Dir, "BOR.CLM", "11,""粘性土""", "15,""砂質土""", "20,""礫混り土""")
        ' The main window sets the units of k, as when the program starts.
        Dim main As New FrmAqtMain()
        main.Show()
        main.Close()
        DefDirTxt = Dir
        Dim list As New FrmResultList()
        list.Show()
        ' Leftover rows are cleared so that the grid holds only the one row added next.
        list.CustomDataGridView3.Rows.Clear()
        ' The row names the folder and the base name BOR, beside which the numbered files
        ' BOR00.AQT and BOR01.AQT were written.
        list.CustomDataGridView3.Rows.Add(Nothing, Dir, "BOR", Nothing, Dir & "BOR.CLM")
        Return list
    End Function

    <Fact>
    Sub TextFile_WritesOneRowPerNumberedTest()
        Dim list = ListWithTwoTests()
        AnswerFileDialog(Dir & "list.txt")
        list.BtnTextFile.PerformClick()
        list.Close()

        Dim lines() As String = File.ReadAllLines(Dir & "list.txt")
        Assert.Equal("表　　簡易揚水試験結果一覧", lines(0))
        Assert.StartsWith("孔番      試験深度", lines(1))
        Assert.Equal("B-1    10.00～ 12.00    20.000   3.06×10-3     4.50      5.30   粘性土～砂質土", lines(3))
        Assert.Equal("B-1    14.00～ 16.00    14.286   2.19×10-3     4.50      5.30   砂質土～礫混り土", lines(4))
    End Sub

    <Fact>
    Sub CommentFile_JudgesEachInterval()
        Dim list = ListWithTwoTests()
        ' A third interval whose k was not computed, with 2 l/min, and two files that fail to read.
        WriteFile(Dir, "BOR02.AQT", """AQT002"",""調査""", """B-1"",18,20,5,4.5", "2,4,0,999", "0,"""","""",""""",
                  """re"",""se"",""r"",""ve""", """""", "0,0", "105,210", "7,6.2,0", "15,5.9,0", "35,5.6,0", "105,5.3,0")
        WriteFile(Dir, "BOR03.AQT", """AQT002"",""x""")
        WriteFile(Dir, "BOR04.AQT", """AQT002"",""x""")
        AnswerFileDialog(Dir & "Comment.txt")
        list.BtnComment.PerformClick()
        list.Close()

        Dim lines() As String = File.ReadAllLines(Dir & "Comment.txt")
        Assert.Equal({"・B-1", "　(深度10.00～12.00ｍ)",
                      "　揚水量は20.00(l/min)と極めて多い。透水係数は3.06×10-3(cm/sec)で易透水性である。",
                      "　平衡水位は4.50ｍ。回復水位は5.30ｍと極めて低い。",
                      "　この区間は粘性土～砂質土に当たる。"}, lines.Take(5))
        Assert.Equal("　平衡水位は4.50ｍ。回復水位は5.30ｍと高い。水頭は上位区間より低い。", lines(7))
        ' BOR02's volume line gives 210/105 = 2.00 l/min.
        Assert.Equal("　揚水量は2.00(l/min)と多い。透水係数は計算不能でかなり易透水性である。", lines(10))
        Assert.StartsWith("Created by ", lines.Last())
    End Sub

    <Fact>
    Sub ListPreview_AfterThePrinterSetupsOK_IsAPreviewAgain()
        Dim list = ListWithTwoTests()
        Dim previews As New List(Of Boolean)
        ' Each printed page records whether its controller is a preview controller: one page comes
        ' from the print button and one comes after the printer setup.
        AddHandler list.PrintIchiranhyo.PrintPage, Sub() previews.Add(list.PrintIchiranhyo.PrintController.IsPreview)
        ' Closes a message box, or else the shown preview, as a user would.
        Dim messages As Integer = 0
        Dim t As New Timer With {.Interval = 500, .Enabled = True}
        AddHandler t.Tick,
            Sub()
                Dim closed As Integer = CloseMessageBoxes()
                messages += closed
                ' The preview is closed only on a tick that found no message box, so any box is
                ' counted first.
                If closed = 0 AndAlso list.IchiranPreviewDialog1.Visible Then
                    list.IchiranPreviewDialog1.Close()
                End If
            End Sub
        list.BtnPrint.PerformClick()
        ' The print dialog's OK wraps the document's controller, as Mono's does.
        AnswerFileDialog("")
        list.BtnPSetup.PerformClick()
        t.Dispose()
        list.Close()

        Assert.Equal({True, True}, previews)
        ' Neither preview may raise a message box.
        Assert.Equal(0, messages)
    End Sub

    <Fact>
    Sub ChoosingATestFile_FillsFolderAndBaseName()
        Dim list As New FrmResultList()
        list.Show()
        list.CustomDataGridView3.Rows.Clear()
        AnswerFileDialog(WriteFile(Dir, "ABC05.AQT", ""))
        ' OnCellContentClick is protected, so reflection raises a click on column 0 of row 0,
        ' which opens the file dialog answered above.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(list.CustomDataGridView3, {New DataGridViewCellEventArgs(0, 0)})

        ' The folder is joined with "\" and ends with it; MONO_IOMAP maps it for the file calls.
        Assert.Equal(Dir.Replace("/", "\"), list.CustomDataGridView3.Rows(0).Cells(1).Value)
        ' The digits 05 and the extension are stripped from ABC05.AQT, leaving the base name ABC.
        Assert.Equal("ABC", list.CustomDataGridView3.Rows(0).Cells(2).Value)
        list.Dispose()
    End Sub
End Class
