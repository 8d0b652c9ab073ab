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
        Assert.Equal({"\data\a\", "ABC", "\data\a\ABC.CLM"}, {rows(0).Cells(1).Value, rows(0).Cells(2).Value, rows(0).Cells(4).Value})
        Assert.Equal({"\data\c\", "XY", ""}, {rows(1).Cells(1).Value, rows(1).Cells(2).Value, rows(1).Cells(4).Value})
        list.Close()
    End Sub

    <Theory>
    <InlineData(80, 3)>
    <InlineData(38, 1)>
    Sub ListTable_PrintsThirtyEightRowsAPage(rowCount As Short, pages As Integer)
        Dim list As New FrmResultList()
        For i = 0 To rowCount - 1
            For k = 0 To 8
                TxtLine(k, i) = "1.00"
            Next
        Next
        ' The state ListPrint leaves before its preview.
        DataKazu = rowCount
        PgLine = 38
        MaxPage = Int((DataKazu - 1) / PgLine) + 1
        pageCount = 1
        Dim preview As New PreviewPrintController()
        list.PrintIchiranhyo.PrintController = preview
        list.PrintIchiranhyo.Print()

        Assert.Equal(pages, preview.GetPreviewPageInfo().Length)
        Assert.Equal(1, pageCount)
        list.Dispose()
    End Sub
End Class
