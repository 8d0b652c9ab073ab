' Builds a results list of aquifer test files chosen row by row in a grid. Each row names a
' folder, a base name and an optional stratum-symbol file, and each existing numbered file
' base00.AQT to base99.AQT is read, computed and reduced to one table row. ListPrint fills the
' shared TxtLine table, then either shows a print preview, whose PrintPage handler draws up to 38
' rows per page, or writes a fixed-width text file. CommentTxt turns the same results into
' Japanese comment sentences, and DSContPrint hands every existing file to the main form for
' continuous data-sheet printing. Most state lives in globals declared outside this class and
' filled from the grid by TxtSet; the grid and title are saved to AQTLIST.DAT on closing and
' restored on load.
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO


Partial Public Class FrmResultList
    '   全てのグローバル変数はAqtModule1に定義

    Dim CntPath(100) As String
    ''' <summary>
    ''' CntPath and CntName hold, per grid row index, the folder (with a trailing backslash) and the
    ''' base name of the last file picked with that row's file button; indexes run 0 to 100.
    ''' </summary>
    Dim CntName(100) As String
    ''' <summary>
    ''' FileNo is the VB file number for text and comment output, taken from FreeFile just before
    ''' each open.
    ''' </summary>
    Dim FileNo As Short
    ''' <summary>
    ''' indnum is the grid row of the last content click; both file dialogs write their result into
    ''' that row.
    ''' </summary>
    Dim indnum As Short
    Dim FileNo3 As Short
    ''' <summary>
    ''' KAVQ is AVQ divided by the test-section length when Mkansan is 1, and AVQ unchanged when
    ''' Mkansan is 0, because the exponent used is -Mkansan.
    ''' </summary>
    Dim KAVQ As Single

    '   揚(注)水量SiYou実施区間のQの値(換算,補正値)
    Dim MaxLen As Short
    ''' <summary>
    ''' flgNendoJiban mirrors ChkClayey (1 when checked) and switches the permeability thresholds
    ''' and wording in CommentTxt.
    ''' </summary>
    Dim flgNendoJiban As Short
    Dim DumN0 As Short
    Dim DumN1 As Single
    Dim DumN2 As Single
    ''' <summary>
    ''' j is a form-level counter shared by ListPrint, the PrintPage handler, DSContPrint and
    ''' CommentTxt; PrintPage sets it to the first data index of its page, so no method may rely on
    ''' its value surviving another method's call.
    ''' </summary>
    Dim j As Integer
    Dim DumT As String
    Dim Grid3NowRow As Integer
    ''' <summary>
    ''' OutputIndex selects ListPrint's output, 0 for print preview and 1 for the text file; it
    ''' keeps the value of the last button used, which BtnPSetup_Click relies on.
    ''' </summary>
    Dim OutputIndex As Short

    Public Sub New()
        InitializeComponent()
        AddHandler Load, AddressOf FrmResultList_Load
        ' The preview dialog is handed to FrmAqtMain.PreviewPrints during construction, before the
        ' form is loaded.
        FrmAqtMain.PreviewPrints(IchiranPreviewDialog1)
    End Sub

    ''' <summary>
    ''' Restores the title and the rows that FrmResultList_Closing saved in AQTLIST.DAT; without
    ''' the file the designer defaults stay.
    ''' </summary>
    Private Sub FrmResultList_Load(sender As Object, e As EventArgs)
        Dim ii As Integer
        Dim FileNo2 As Short

        ' Without the file the method returns at once and the grid and title keep their designer
        ' contents.
        If Not File.Exists(DefDirTxt & "AQTLIST.DAT") Then Exit Sub
        FileNo2 = FreeFile()
        FileOpen(FileNo2, DefDirTxt & "AQTLIST.DAT", OpenMode.Input)
        ' The first field is the title; every further group of three fields becomes one row
        ' (folder in cell 1, base name in cell 2, stratum file in cell 4), the order in which
        ' FrmResultList_Closing writes them.
        Input(FileNo2, DumT)
        TxbHyodai.Text = DumT
        ' Clearing first makes the loaded rows replace the existing rows instead of being appended
        ' to them.
        CustomDataGridView3.Rows.Clear()
        Do Until EOF(FileNo2)
            ii = CustomDataGridView3.Rows.Add()
            Input(FileNo2, DumT)
            CustomDataGridView3.Rows(ii).Cells(1).Value = DumT
            Input(FileNo2, DumT)
            CustomDataGridView3.Rows(ii).Cells(2).Value = DumT
            Input(FileNo2, DumT)
            CustomDataGridView3.Rows(ii).Cells(4).Value = DumT
        Loop
        FileClose(FileNo2)
    End Sub

    ''' <summary>
    ''' Handles the browse buttons in the grid: C1Button picks a test file and splits it into folder
    ''' and base name, C6FormBtn picks a stratum-symbol file; clicks in other columns exit after the
    ''' new-row step.
    ''' </summary>
    Private Sub CustomDataGridView3_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles CustomDataGridView3.CellContentClick
        '    クリックされたセルのインデックス
        Dim dgv As DataGridView = CType(sender, DataGridView)
        indnum = e.RowIndex
        ' A click in the last row appends a fresh row, so an empty row always stays below the one
        ' being edited.
        If indnum = CustomDataGridView3.Rows.Count - 1 Then
            CustomDataGridView3.Rows.Add()
        End If
        '    クリックされた列名を取得
        Dim hName As String = dgv.Columns(e.ColumnIndex).Name
        Dim Dres As DialogResult
        Dim ii As Integer
        Dim jj As Integer
        Select Case hName
            Case "C1Button"
                CancelFlg = 0
                With AqtOpenDialog
                    .FilterIndex = 1
                    Dres = .ShowDialog()
                    If Dres = Windows.Forms.DialogResult.OK Then
                        OFName = .FileName
                        Pieces = Split(.FileName, IO.Path.DirectorySeparatorChar) 'ディレクトリ名を区切り文字で分割

                        ' The last six characters (two-digit sequence number plus ".AQT") are cut
                        ' off, so "BH100.AQT" gives the base name "BH1"; ListPrint later rebuilds
                        ' the names as base + 00..99 + ".AQT".
                        CntName(indnum) = Pieces(UBound(Pieces)).Substring(0, Len(Pieces(UBound(Pieces))) - 6) '   ファイル名
                        ' The folder is rebuilt by joining every split piece except the file name
                        ' with backslashes.
                        CntPath(indnum) = Pieces(0)
                        For jj = 1 To UBound(Pieces) - 1
                            CntPath(indnum) = CntPath(indnum) + "\" + Pieces(jj)
                        Next


                        ' A trailing backslash is added when missing, so folder and base name can
                        ' be concatenated directly into a path.
                        If CntPath(indnum).Substring(Len(CntPath(indnum)) - 1, 1) <> "\" Then
                            CntPath(indnum) = CntPath(indnum) + "\"
                        End If
                        CustomDataGridView3.Rows(indnum).Cells(1).Value = CntPath(indnum)
                        CustomDataGridView3.Rows(indnum).Cells(2).Value = CntName(indnum)
                    Else
                        ' CancelFlg = 1 records that the dialog was dismissed; the row keeps its
                        ' previous values.
                        CancelFlg = 1
                    End If
                End With
            Case "C6FormBtn"
                CancelFlg = 0
                With ClmOpenDialog
                    .FilterIndex = 1
                    Dres = .ShowDialog()
                    If Dres = Windows.Forms.DialogResult.OK Then
                        CustomDataGridView3.Rows(indnum).Cells(4).Value = .FileName
                    Else
                        CancelFlg = 1
                    End If
                End With
            Case Else
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Copies the option controls into the global flags, every grid row (including an empty last
    ''' row) into IchiranTxt (0 folder, 1 base name, 2 stratum file), and the title into
    ''' ChisoTxt(0). ListPrint, CommentTxt and the closing handler call it first, so they always
    ''' work on the grid as currently shown.
    ''' </summary>
    Private Sub TxtSet()
        Dim ii As Integer

        If RBtnKtext2.Checked = True Then
            KexpFlg = 1
        Else
            KexpFlg = 0
        End If
        If ChkAt1mQ.Checked = True Then
            Mkansan = 1
        Else
            Mkansan = 0
        End If
        If ChkClayey.Checked = True Then
            flgNendoJiban = 1
        Else
            flgNendoJiban = 0
        End If
        With CustomDataGridView3
            ' BVNums becomes the last row index, so the loop covers all rows; callers skip rows
            ' whose base name is empty.
            BVNums = .Rows.Count - 1
            For ii = 0 To BVNums
                IchiranTxt(0, ii) = .Rows(ii).Cells(1).Value
                ' An empty folder cell becomes "\" here: Right of an empty value is "", which
                ' differs from "\", so the backslash is appended.
                If Microsoft.VisualBasic.Strings.Right(IchiranTxt(0, ii), 1) <> "\" Then
                    IchiranTxt(0, ii) = IchiranTxt(0, ii) + "\"
                End If
                IchiranTxt(1, ii) = .Rows(ii).Cells(2).Value
                IchiranTxt(2, ii) = .Rows(ii).Cells(4).Value
            Next
            ChisoTxt(0) = TxbHyodai.Text
        End With
    End Sub

    ''' <summary>
    ''' Draws one page of the list: title, two-line header, up to MaxGyo data rows from TxtLine,
    ''' grid lines and the owner text. The global pageCount decides which slice of rows is drawn and
    ''' is advanced here, so the preview calls this handler once per page.
    ''' </summary>
    Private Sub PrintIchiranhyo_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintIchiranhyo.PrintPage
        Dim i As Integer
        Dim PageHead As Single
        Dim PageLeft As Single
        Dim Scale1 As Single
        Dim Scale2 As Single
        Dim DumN As Single
        Dim hMargin As Single
        Dim vMargin As Single
        Dim g As Graphics = e.Graphics
        Dim fnt1 As New Font("ＭＳ 明朝", 20)
        Dim fnt2 As New Font("ＭＳ ゴシック", 7)
        Dim fnt3 As New Font("ＭＳ ゴシック", 8)
        Dim fnt4 As New Font("ＭＳ ゴシック", 9)
        Dim fnt7 As New Font("ＭＳ 明朝", 9)
        Dim fnt6 As New Font("ＭＳ 明朝", 10)
        Dim fnt5 As New Font("ＭＳ ゴシック", 10)
        Dim fnt8 As New Font("ＭＳ 明朝", 12)
        Dim fnt9 As New Font("ＭＳ ゴシック", 12)
        Dim fnt10 As New Font("ＭＳ ゴシック", 10)
        Dim PrintWidthTmp As Single
        Dim PrintHeightTmp As Single
        Dim PrintWidth As Single
        Dim PrintHeight As Single
        Dim Dum1 As Single
        Dim Dum2 As Single

        '１ページ目
        VwfnScl = 3.9370077F
        ' Every layout number below is multiplied by VwfnScl, about 3.937 (100/25.4), before
        ' drawing; cx(7) = 170 thus becomes about 669 graphics units.
        Scale1 = 1 * VwfnScl
        Scale2 = 1 * VwfnScl
        cy0 = 30
        cx0 = 25
        ' MaxGyo is the number of rows on this page, a full PgLine except on a partial last page.
        ' Example: DataKazu = 80, PgLine = 38, page 3: 3 × 38 = 114 > 80, so MaxGyo = 80 Mod 38 =
        ' 4; an exact multiple such as 76 on page 2 gives 76 > 76 false and a full 38.
        If pageCount * PgLine > DataKazu Then
            MaxGyo = DataKazu Mod (PgLine)
        Else
            MaxGyo = PgLine
        End If

        '   ハードウェアーによる印刷余白
        hMargin = PrintIchiranhyo.DefaultPageSettings.HardMarginX 'プリンタのﾊｰﾄﾞｳｪｱによる余白(ユーザー座標系単位)
        vMargin = PrintIchiranhyo.DefaultPageSettings.HardMarginY 'プリンタのﾊｰﾄﾞｳｪｱによる余白(ユーザー座標系単位)

        ' On a real printer the graphics origin already sits at the hard margin, so the margin is
        ' subtracted to put the table at the same paper position as in the preview, whose origin
        ' is the page corner.
        If PrintIchiranhyo.PrintController.IsPreview = False Then
            g.TranslateTransform((cx0 * Scale1) - hMargin, (cy0 * Scale2) - vMargin)
        Else
            g.TranslateTransform((cx0 * Scale1), (cy0 * Scale2))
        End If

        '    必要なデータをセット
        GyoH = 6
        ' Row height GyoH = 6 and the column borders cx(0..7) are in layout units before scaling;
        ' the table bottom cy(7) = 10 + MaxGyo × 6, e.g. 10 + 38 × 6 = 238 on a full page.
        cx(0) = 0
        cx(1) = 20
        cx(2) = 48
        cx(3) = 68
        cx(4) = 90
        cx(5) = 106
        cx(6) = 122
        cx(7) = 170

        cy(0) = 0
        cy(1) = 10
        cy(7) = cy(1) + MaxGyo * GyoH

        Dai1Txt(0) = "孔　番"
        Dai1Txt(1) = "試験深度"
        Dai1Txt(2) = "揚(注)水量"
        Dai1Txt(3) = "透水係数"
        Dai1Txt(4) = "平衡水位"
        Dai1Txt(5) = "回復水位"
        Dai1Txt(6) = "地層区分"
        Dai1Txt(10) = ""
        Dai1Txt(11) = "(GL-m)"
        ' The Q unit label follows Mkansan, matching the per-metre division ListPrint applied to
        ' the values.
        If Mkansan = 0 Then
            Dai1Txt(12) = "Q(l/min)"
        Else
            Dai1Txt(12) = "Q(l/min/m)"
        End If
        Dai1Txt(13) = "k" + "(" + txtKUnit(flgKUnit) + ")"
        Dai1Txt(14) = "(GL-m)"
        Dai1Txt(15) = "(GL-m)"
        Dai1Txt(16) = ""

        DriftY = 1.1
        Dim cpen0 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(1) * Scale1)
        Dim cpen1 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(1) * Scale1)
        Dim cpen2 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(2) * Scale1)
        Dim cpen3 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(3) * Scale1)
        Dim cpen5 As System.Drawing.Pen = New System.Drawing.Pen(Color.Blue, 0.2 * Scale1)
        Dim cpen6 As System.Drawing.Pen = New System.Drawing.Pen(Color.Blue, 0.3 * Scale1)
        Dim cpen7 As System.Drawing.Pen = New System.Drawing.Pen(Color.Red, 0.2 * Scale1)
        Dim cpen8 As System.Drawing.Pen = New System.Drawing.Pen(Color.Red, 0.3 * Scale1)
        Dim cpen9 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(4) * Scale1)
        cpen8.DashPattern = New Single() {2, 3, 17, 3}
        cpen1.DashPattern = New Single() {2, 2}

        ' j becomes the zero-based index of the first row on this page; page 3 with PgLine 38
        ' starts at index 76.
        j = (pageCount - 1) * PgLine
        PageTxt = "(" + pageCount.ToString("0") + "/" + MaxPage.ToString("0") + ")"
        ' The page number appears only when the list has more than one page, right-aligned to the
        ' table's right edge above its top line.
        If MaxPage > 1 Then
            g.DrawString(PageTxt, fnt5, Brushes.Black, cx(7) * Scale1 - g.MeasureString(PageTxt, fnt5).Width, cy(0) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
        End If

        Ntxt = ChisoTxt(0)
        ' The title is centred over the table, 5 units above its top line.
        g.DrawString(Ntxt, fnt5, Brushes.Black, cx(7) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) - 5) * Scale2)

        '-------------------------------------------------------------------------------
        g.DrawLine(cpen2, cx(0) * Scale1, cy(0) * Scale2, cx(7) * Scale1, cy(0) * Scale2)
        g.DrawLine(cpen2, cx(0) * Scale1, cy(0) * Scale2, cx(0) * Scale1, cy(7) * Scale2)
        g.DrawLine(cpen2, cx(0) * Scale1, cy(7) * Scale2, cx(7) * Scale1, cy(7) * Scale2)
        g.DrawLine(cpen2, cx(7) * Scale1, cy(0) * Scale2, cx(7) * Scale1, cy(7) * Scale2)

        ' The line at cy(1) separates the two header lines from the data rows.
        g.DrawLine(cpen2, cx(0) * Scale1, cy(1) * Scale2, cx(7) * Scale1, cy(1) * Scale2)

        '    1 
        Ntxt = Dai1Txt(0)
        ' Each header cell centres its text between two column borders, the label around 3.5 units
        ' and the unit label around 7.5 units below the top line.
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(0) + cx(1)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(10)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(0) + cx(1)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 2 
        Ntxt = Dai1Txt(1)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(1) + cx(2)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(11)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(1) + cx(2)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 3 
        Ntxt = Dai1Txt(2)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(2) + cx(3)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(12)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(2) + cx(3)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 4 
        Ntxt = Dai1Txt(3)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(3) + cx(4)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(13)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(3) + cx(4)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 5 
        Ntxt = Dai1Txt(4)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(4) + cx(5)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(14)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(4) + cx(5)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 6 
        Ntxt = Dai1Txt(5)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(5) + cx(6)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(15)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(5) + cx(6)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        ' 7 
        Ntxt = Dai1Txt(6)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(6) + cx(7)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 3.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)
        Ntxt = Dai1Txt(16)
        g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(6) + cx(7)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(0) + 7.5) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY / 2)

        For i = 1 To MaxGyo
            ' The bound check stops the loop once the overall row count is passed, so a short last
            ' page draws only its own rows.
            If j + i > DataKazu Then
                Exit For
            End If

            ' TxtLine columns map to printed columns: 0 borehole, 1 and 2 depth range, 3 Q, 4 k
            ' mantissa, 5 k exponent, 6 equilibrium level, 7 recovery level, 8 stratum.
            DataTxt(0) = TxtLine(0, j + i - 1)
            DataTxt(1) = TxtLine(1, j + i - 1) + TxtLine(2, j + i - 1)
            DataTxt(2) = TxtLine(3, j + i - 1)
            DataTxt(3) = TxtLine(4, j + i - 1)
            DataTxt(9) = TxtLine(5, j + i - 1)
            DataTxt(4) = TxtLine(6, j + i - 1)
            DataTxt(5) = TxtLine(7, j + i - 1)
            DataTxt(6) = TxtLine(8, j + i - 1)

            '   孔番
            Ntxt = DataTxt(0)
            ' Each text is placed so its bottom sits just above row i's lower border: y = (cy(1) +
            ' GyoH × i) minus 1.1 times the text height.
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(0) + cx(1)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            '   深度
            Ntxt = DataTxt(1)
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(1) + cx(2)) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            '   (揚)注水量
            Ntxt = DataTxt(2)
            ' Numeric columns are right-aligned 3 units left of the next column border, so values
            ' with the same format line up at the decimal point.
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(3) - 3) * Scale1 - g.MeasureString(Ntxt, fnt5).Width, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            '   透水係数
            Ntxt = DataTxt(3)
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(3) + cx(4) - 3) * Scale1 / 2 - g.MeasureString(Ntxt, fnt5).Width / 2, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            Ntxt = DataTxt(9)
            ' The exponent is drawn in the 7-point font right after the mantissa's measured width
            ' and raised by 1.5 of its line heights, giving a superscript after "×10".
            g.DrawString(Ntxt, fnt2, Brushes.Black, (cx(3) + cx(4) - 3) * Scale1 / 2 + g.MeasureString(DataTxt(3), fnt5).Width / 2, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt2).Height * DriftY * 1.5)
            '   平衡水位
            Ntxt = DataTxt(4)
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(5) - 3) * Scale1 - g.MeasureString(Ntxt, fnt5).Width, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            '   回復水位
            Ntxt = DataTxt(5)
            g.DrawString(Ntxt, fnt5, Brushes.Black, (cx(6) - 3) * Scale1 - g.MeasureString(Ntxt, fnt5).Width, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)
            '   地層区分
            Ntxt = DataTxt(6)
            ' The stratum font starts at 10 points and shrinks by 0.1 until the text fits 47 units
            ' or the size falls below 4; a label that fits only at 8.5 points is drawn at 8.5, one
            ' that never fits at about 4. Each try creates a new Font and disposes the previous
            ' one.
            DumN = 10
            Do
                fnt10.Dispose()
                fnt10 = New Font("ＭＳ ゴシック", DumN)
                If g.MeasureString(Ntxt, fnt10).Width <= 47 * Scale1 Then
                    Exit Do
                End If
                DumN = DumN - 0.1
                If DumN < 4 Then
                    Exit Do
                End If
            Loop

            ' The stratum text is left-aligned 2 units inside its column, and its vertical offset
            ' uses the 10-point height so it shares the baseline of the other columns.
            g.DrawString(Ntxt, fnt10, Brushes.Black, (cx(6) + 2) * Scale1, (cy(1) + GyoH * i) * Scale2 - g.MeasureString(Ntxt, fnt5).Height * DriftY)

        Next i

        ' Separators are drawn only between data rows, since the outer border was drawn before.
        For i = 1 To MaxGyo - 1
            g.DrawLine(cpen0, cx(0) * Scale1, (cy(1) + i * GyoH) * Scale2, cx(7) * Scale1, (cy(1) + i * GyoH) * Scale2)
        Next i

        For i = 1 To 6
            g.DrawLine(cpen0, cx(i) * Scale1, cy(0) * Scale2, cx(i) * Scale1, cy(7) * Scale2)
        Next i

        Dim sf As StringFormat = New StringFormat()
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        ' The owner text runs vertically 1 unit from the page's left edge (the origin was shifted
        ' by cx0) and ends at the table bottom.
        g.DrawString(ProgOwner, fnt3, Brushes.Black, (-cx0 + 1) * Scale1, cy(7) * Scale2 - g.MeasureString(ProgOwner, fnt3).Width, sf)
        sf.Dispose()


        fnt1.Dispose()
        fnt2.Dispose()
        fnt3.Dispose()
        fnt4.Dispose()
        fnt7.Dispose()
        fnt6.Dispose()
        fnt5.Dispose()
        fnt8.Dispose()
        fnt9.Dispose()
        fnt10.Dispose()
        cpen0.Dispose()
        cpen1.Dispose()
        cpen2.Dispose()
        cpen3.Dispose()
        cpen5.Dispose()
        cpen6.Dispose()
        cpen7.Dispose()
        cpen8.Dispose()
        cpen9.Dispose()
        g = Nothing

        '------------------------ 2ページ目
        If pageCount < MaxPage Then
            ' pageCount is advanced for the next PrintPage call and reset to 1 after the last
            ' page, so a later preview or print starts again from page 1.
            e.HasMorePages = True
            pageCount += 1
        Else
            e.HasMorePages = False
            pageCount = 1
        End If

    End Sub

    ''' <summary>
    ''' Builds the list in TxtLine from every existing numbered .AQT file of each grid row, then
    ''' previews it or writes it as text according to OutputIndex; the global gyo counts the filled
    ''' rows and becomes DataKazu.
    ''' </summary>
    Private Sub ListPrint()
        Dim ii As Integer
        Dim jj As Integer
        Dim CountStr As String
        Dim DumQ As Single

        gyo = 0
        ' The text file's heading 孔番 takes 4 columns, so the borehole column is at least that wide.
        MaxLen = 4

        ' TxtLine is cleared so rows from a longer earlier run cannot appear after the new last
        ' row.
        Array.Clear(TxtLine, 0, TxtLine.Length)

        Call TxtSet()    '   テキスト変数に値をセット

        For jj = 0 To BVNums
            If IchiranTxt(1, jj) = "" Then
                Continue For
            End If

            ' Rows without a stratum file skip ClmRead and get an empty stratum column further
            ' down.
            If IchiranTxt(2, jj) <> "" Then '   地層記号ファイルが選択されているとき
                TyujoName = IchiranTxt(2, jj)
                Call ClmRead()      '   地層記号読込み   Globalに情報を入れる
            End If

            ' File numbers 00 to 99 are probed for each base name; a missing number is skipped
            ' without ending the search, so gaps in the sequence are allowed.
            j = 0
            Do
                OFName = IchiranTxt(0, jj) + IchiranTxt(1, jj) + j.ToString("00") + ".AQT"
                Label2.Text = IchiranTxt(1, jj) + j.ToString("00") + ".AQT の計算中"
                ' These arrays are cleared before each read so values from the previous file
                ' cannot remain past the end of a shorter one.
                Array.Clear(qt1, 0, qt1.Length)
                Array.Clear(qq1, 0, qq1.Length)
                Array.Clear(wt2, 0, wt2.Length)
                Array.Clear(wwl2, 0, wwl2.Length)

                If File.Exists(OFName) Then
                    Call ReadFile(OFName)
                    Call CalcOnly()
                    ' NN99 = 999 marks a file whose permeability is not computed; tousuikeisu is
                    ' skipped and the k columns get a dash.
                    If NN99 <> 999 Then
                        Call tousuikeisu()
                    End If
                    ' MaxLen tracks the longest borehole number so the text file can pad that
                    ' column to one common width.
                    If Len(BorNoTxt) > MaxLen Then
                        MaxLen = Len(BorNoTxt)
                    End If

                    TxtLine(0, gyo) = BorNoTxt
                    ' Depths are formatted with two decimals and left-padded to six characters:
                    ' Dp1 = 5 gives "  5.00～".
                    TxtLine(1, gyo) = Space(6 - Len(Dp1.ToString("0.00"))) + Dp1.ToString("0.00") + "～"
                    TxtLine(2, gyo) = Space(6 - Len(Dp2.ToString("0.00"))) + Dp2.ToString("0.00")
                    ' With Mkansan = 1 the flow is divided by the section length: AVQ = 12, Dp1 =
                    ' 5, Dp2 = 8 gives 12 / 3 = 4.000; with Mkansan = 0 the exponent is 0 and KAVQ
                    ' equals AVQ.
                    KAVQ = AVQ * ((Math.Abs(Dp2 - Dp1)) ^ (-Mkansan))
                    ' Both branches produce nine characters, "   4.000 " for test = 0 and the
                    ' bracketed "  (4.000)" otherwise, keeping the column aligned.
                    If test = 0 Then
                        TxtLine(3, gyo) = Space(8 - Len(KAVQ.ToString("0.000"))) + KAVQ.ToString("0.000") + " "
                    Else
                        TxtLine(3, gyo) = Space(7 - Len(KAVQ.ToString("0.000"))) + "(" + KAVQ.ToString("0.000") + ")"
                    End If
                    If NN99 <> 999 Then
                        ' The "E" form is used only for text-file output with RBtnKtext2 checked;
                        ' the printed list always uses "×10" and draws the exponent from column 5
                        ' as a superscript.
                        If OutputIndex = 1 And KexpFlg = 1 Then
                            TxtLine(4, gyo) = K88 + "E"
                        Else
                            TxtLine(4, gyo) = K88 + "×10"
                        End If

                        TxtLine(5, gyo) = KEX
                    Else
                        TxtLine(4, gyo) = "    －  "
                        TxtLine(5, gyo) = "  "
                    End If
                    TxtLine(6, gyo) = Space(6 - Len(W1.ToString("0.00"))) + W1.ToString("0.00")
                    ' The recovery level is the wwl2 entry at index N2 after CalcOnly has run.
                    TxtLine(7, gyo) = Space(6 - Len(wwl2(N2).ToString("0.00"))) + wwl2(N2).ToString("0.00")

                    If IchiranTxt(2, jj) = "" Then
                        TxtLine(8, gyo) = ""
                    Else
                        ' The first loop takes the symbol of the first layer whose depth exceeds
                        ' Dp1, the second the first layer whose depth is at least Dp2, skipping
                        ' empty symbols; if none matches, the last non-empty symbol stays.
                        ' Example: depths 3 and 10 with symbols A and B and a section from 5 to 8
                        ' give B at both ends, so the column shows just "B".
                        For ii = 0 To 19
                            If SouKb(ii) <> "" Then
                                ChisoTxt(1) = SouKb(ii)
                                If Dp1 < SouDp(ii) Then
                                    Exit For
                                End If
                            End If
                        Next
                        For ii = 0 To 19
                            If SouKb(ii) <> "" Then
                                ChisoTxt(2) = SouKb(ii)
                                If Dp2 <= SouDp(ii) Then
                                    Exit For
                                End If
                            End If
                        Next

                        ' When the section ends in a different layer both symbols are joined, e.g.
                        ' "A～B".
                        If ChisoTxt(1) = ChisoTxt(2) Then
                            TxtLine(8, gyo) = ChisoTxt(1)
                        Else
                            TxtLine(8, gyo) = ChisoTxt(1) + "～" + ChisoTxt(2)
                        End If

                    End If

                    gyo = gyo + 1
                End If
                j = j + 1
                ' After file number 99 the search for this grid row ends.
                If j > 99 Then
                    Exit Do
                End If
            Loop

        Next

        DataKazu = gyo
        Select Case OutputIndex
            Case 0      '   プレビュー印刷
                PgLine = 38
                ' MaxPage rounds up: 80 rows give Int(79 / 38) + 1 = 3 pages, 38 rows give 1.
                MaxPage = Int((DataKazu - 1) / PgLine) + 1
                Label2.Text = " データシート印刷中"

                ' With A4Lck = 1 the document is forced to portrait on a paper size named A4 of
                ' 827 × 1169 hundredths of an inch.
                If A4Lck = 1 Then
                    With PrintIchiranhyo.DefaultPageSettings
                        .PaperSize = New System.Drawing.Printing.PaperSize("A4", 827, 1169) '設定するPaperSizeCollectionのPaperSizeオブジェクト
                        .Landscape = 0
                    End With
                End If
                ' j and pageCount are reset before ShowDialog because the preview drives the
                ' PrintPage handler, which reads both.
                j = 0
                pageCount = 1
                IchiranPreviewDialog1.Height = Screen.PrimaryScreen.Bounds.Height * 0.9
                ' The preview window is 90 % of the screen height, with a width 0.707 times that
                ' height.
                IchiranPreviewDialog1.Width = IchiranPreviewDialog1.Height * 0.7070707070707071
                IchiranPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
                IchiranPreviewDialog1.ShowDialog()
            Case 1      '   テキストファイル出力
                Label2.Text = " テキストファイル出力中"

                ' Cancelling the save dialog writes nothing, and Label2 still returns to the
                ' waiting text afterwards.
                With SaveTextDialog
                    .FileName = ""
                    .Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
                    .FilterIndex = 1

                    ' ダイアログを表示する
                    Dim Dres As DialogResult = .ShowDialog()
                    '    OKボタンがクリックされたとき
                    If Dres = Windows.Forms.DialogResult.OK Then
                        SVTName = .FileName
                        FileNo = FreeFile()
                        FileOpen(FileNo, SVTName, OpenMode.Output)
                        PrintLine(FileNo, ChisoTxt(0))       '   表題出力
                        ' The header and unit lines are padded by MaxLen so they line up with the
                        ' padded borehole column written below.
                        PrintLine(FileNo, "孔番" + Space(MaxLen - 4) + "      試験深度    揚(注)水量  透水係数   平衡水位  回復水位  地層区分")
                        If Mkansan = 0 Then
                            PrintLine(FileNo, Space(MaxLen) + "       (GL-m)   　 (l/min) 　 k(" + txtKUnit(flgKUnit) + ")   (GL-m)    (GL-m)")
                        Else
                            PrintLine(FileNo, Space(MaxLen) + "       (GL-m)   　(l/min/m)　 k(" + txtKUnit(flgKUnit) + ")   (GL-m)    (GL-m)")
                        End If
                        For j = 0 To DataKazu - 1

                            ' Each borehole number is right-padded to MaxLen before its
                            ' fixed-width row is written; the padding stays in TxtLine.
                            TxtLine(0, j) += Space(MaxLen - Len(TxtLine(0, j)))
                            PrintLine(FileNo, TxtLine(0, j) + "  " + TxtLine(1, j) + TxtLine(2, j) + "  " + TxtLine(3, j) + "  " + TxtLine(4, j) + TxtLine(5, j) + "   " + TxtLine(6, j) + "    " + TxtLine(7, j) + "   " + TxtLine(8, j))
                        Next
                        FileClose(FileNo)
                    End If
                End With
                Label2.Text = " 印刷待機中"
        End Select


    End Sub

    ''' <summary>
    ''' Collects the path of every existing numbered .AQT file across the grid rows into PrintFiles
    ''' and has the main form preview or print one data sheet per file, with flgCont set while that
    ''' call runs.
    ''' </summary>
    Private Sub DSContPrint()
        Dim ii As Integer
        Dim jj As Integer
        Dim KK As Integer

        If ChkAt1mQ.Checked = True Then
            Mkansan = 1
        Else
            Mkansan = 0
        End If

        Label2.Text = " データシートの連続印刷中"

        Array.Clear(TxtLine, 0, TxtLine.Length)

        ' Repeats TxtSet's grid copy without reading the other option controls, so KexpFlg and
        ' flgNendoJiban keep their last values.
        With CustomDataGridView3
            BVNums = .Rows.Count - 1
            For ii = 0 To BVNums
                IchiranTxt(0, ii) = .Rows(ii).Cells(1).Value
                If Microsoft.VisualBasic.Strings.Right(IchiranTxt(0, ii), 1) <> "\" Then
                    IchiranTxt(0, ii) = IchiranTxt(0, ii) + "\"
                End If
                IchiranTxt(1, ii) = .Rows(ii).Cells(2).Value
                IchiranTxt(2, ii) = .Rows(ii).Cells(4).Value
            Next
            ChisoTxt(0) = TxbHyodai.Text
        End With

        KK = 0

        '************  印刷すべきファイルを識別  ******************

        Array.Clear(PrintFiles, 0, PrintFiles.Length)
        ' KK counts the files found and ends as MaxPage, one page per file, ordered by grid row
        ' and then by file number 00 to 99.
        For jj = 0 To BVNums
            If IchiranTxt(1, jj) = "" Then
                Continue For
            End If
            j = 0
            Do
                OFName = IchiranTxt(0, jj) + IchiranTxt(1, jj) + j.ToString("00") + ".AQT"
                If File.Exists(OFName) Then
                    PrintFiles(KK) = OFName
                    KK = KK + 1
                End If
                j = j + 1
                If j > 99 Then
                    Exit Do
                End If
            Loop

        Next
        MaxPage = KK

        ' The print line widths PLWid(1..4) are copied into LWid before the main form prints.
        LWid(1) = PLWid(1)
        LWid(2) = PLWid(2)
        LWid(3) = PLWid(3)
        LWid(4) = PLWid(4)
        If SiyoubanFlg = 1 Then
            Siyouban = 1
        Else
            Siyouban = 0
        End If
        ' flgCont is 1 only during the preview or print call below and is cleared as soon as that
        ' call returns.
        flgCont = 1

        pageCount = 1

        ' ChkPreView chooses between the main form's preview and a direct Print of its
        ' PrintDataSheet1.
        If ChkPreView.Checked = True Then

            FrmAqtMain.ShowDSPreview()
        Else
            FrmAqtMain.PrintDataSheet1.Print()
        End If

        flgCont = 0

        Label2.Text = " 印刷待機中"

    End Sub

    Private Sub BtnPrint_Click(sender As Object, e As EventArgs) Handles BtnPrint.Click
        OutputIndex = 0
        Call ListPrint()
    End Sub

    Private Sub BtnTextFile_Click(sender As Object, e As EventArgs) Handles BtnTextFile.Click
        OutputIndex = 1
        Call ListPrint()
    End Sub

    ''' <summary>
    ''' Grid3NowRow records the row of the current cell when the grid loses focus.
    ''' </summary>
    Private Sub CustomDataGridView3_Leave(sender As Object, e As EventArgs) Handles CustomDataGridView3.Leave
        With CustomDataGridView3
            Grid3NowRow = .CurrentCell.RowIndex
        End With

    End Sub

    Private Sub BtnGeoForm_Click(sender As Object, e As EventArgs) Handles BtnGeoForm.Click
        FrmChisou.ShowDialog()
    End Sub

    Private Sub BtnQuit_Click(sender As Object, e As EventArgs) Handles BtnQuit.Click
        Me.Close()
    End Sub

    Private Sub BtnContPrint_Click(sender As Object, e As EventArgs) Handles BtnContPrint.Click
        Call DSContPrint()
    End Sub

    ''' <summary>
    ''' After the printer dialog is confirmed, ListPrint runs with the current OutputIndex, which is
    ''' 0 until the text-file button has been used.
    ''' </summary>
    Private Sub BtnPSetup_Click(sender As Object, e As EventArgs) Handles BtnPSetup.Click
        Dim Result As DialogResult
        ' プリンタのプロパティーを表示する。必ず必要

        Result = Me.IchiranPrintDialog1.ShowDialog()

        If Result = Windows.Forms.DialogResult.OK Then
            ans = Result
            Call ListPrint()
        End If

    End Sub

    Private Sub BtnComment_Click(sender As Object, e As EventArgs) Handles BtnComment.Click
        Call CommentTxt()
    End Sub

    ''' <summary>
    ''' Removing all rows also affects the saved list, since the closing handler writes the grid as
    ''' it is then.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
        CustomDataGridView3.Rows.Clear()
    End Sub

    Private Sub FrmResultList_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Dim ii As Integer
        Dim FileNo2 As Short

        ' TxtSet runs first so the saved rows reflect the grid at the moment of closing.
        TxtSet()

        FileNo2 = FreeFile()
        ' Overwrites AQTLIST.DAT in DefDirTxt with the title and each grid row that has a file
        ' name. WriteLine writes quoted, comma-separated fields that Input can read back; an empty
        ' stratum cell holds Nothing, which the runtime writes as #ERROR 448#, so & "" makes it "".
        FileOpen(FileNo2, DefDirTxt & "AQTLIST.DAT", OpenMode.Output)
        WriteLine(FileNo2, ChisoTxt(0))
        For ii = 0 To BVNums
            If IchiranTxt(1, ii) <> "" Then
                WriteLine(FileNo2, IchiranTxt(0, ii), IchiranTxt(1, ii), IchiranTxt(2, ii) & "")
            End If
        Next

        FileClose(FileNo2)

    End Sub

    ''' <summary>
    ''' Reads the same test files as ListPrint, but only for the first five grid rows, and writes
    ''' one Japanese comment paragraph per test to a text file the user names. The paragraph covers
    ''' depth, flow, permeability, water levels, head compared with shallower sections and stratum,
    ''' and each sentence is picked from phrase fragments by thresholds on the computed values.
    ''' </summary>
    Private Sub CommentTxt()
        Dim ii As Integer
        Dim jj As Integer
        Dim iii As Integer
        Dim DumS As Single
        Dim Dum5(10, 400) As Single
        Dim Dum1(4, 400) As String
        Dim Dum6(10, 400) As Single
        Dim Dum2(4, 400) As String
        Dim CmtTxt3(10, 10, 10) As String
        Dim totalCmt(400) As String
        Dim FilNum(10) As Short
        Dim flgCT(4) As Short

        ' CmtTxt3(topic, variant, slot) holds the fragments: topic 1 heading and depth, 2 flow, 3
        ' permeability, 4 equilibrium level, 5 recovery level, 7 stratum; a sentence concatenates
        ' slots of the variants chosen in FilNum.
        TxtSet()

        '項目名 "透試験結果"
        CmtTxt3(1, 1, 1) = "・"
        '深度
        CmtTxt3(1, 2, 1) = "深度"
        CmtTxt3(1, 2, 2) = "～"
        CmtTxt3(1, 2, 3) = "ｍ"
        '揚水量
        CmtTxt3(2, 1, 1) = "揚水量は"
        CmtTxt3(2, 1, 2) = "(l/min)と"
        CmtTxt3(2, 1, 3) = "極めて"
        CmtTxt3(2, 1, 4) = "多い。"
        '注水量
        CmtTxt3(2, 2, 1) = "注水量は"
        CmtTxt3(2, 2, 2) = ""
        CmtTxt3(2, 2, 3) = ""
        CmtTxt3(2, 2, 4) = "それほど多くない。"
        CmtTxt3(2, 3, 1) = ""
        CmtTxt3(2, 3, 2) = ""
        CmtTxt3(2, 3, 3) = ""
        CmtTxt3(2, 3, 4) = "少ない。"
        '可採水は認められない。
        CmtTxt3(2, 4, 4) = "可採水は認められない。"
        '浸透しない。
        CmtTxt3(2, 5, 4) = "浸透しない。"
        '透水係数
        CmtTxt3(3, 1, 1) = "透水係数は"
        CmtTxt3(3, 1, 2) = "(" & txtKUnit(flgKUnit) & ")で"
        CmtTxt3(3, 1, 3) = ""
        CmtTxt3(3, 2, 1) = ""
        CmtTxt3(3, 2, 2) = "計算不能で"
        CmtTxt3(3, 2, 3) = "粘性土地盤としては"
        CmtTxt3(3, 3, 1) = ""
        CmtTxt3(3, 3, 2) = ""
        CmtTxt3(3, 3, 3) = ""
        CmtTxt3(3, 1, 4) = "かなり"
        CmtTxt3(3, 1, 5) = "易透水性である。"
        CmtTxt3(3, 2, 4) = ""
        CmtTxt3(3, 2, 5) = "難透水性である。"
        CmtTxt3(3, 3, 4) = ""
        CmtTxt3(3, 3, 5) = "ほぼ不透水である。"
        '平衡水位
        CmtTxt3(4, 1, 1) = "平衡水位は"
        CmtTxt3(4, 1, 2) = "ｍ。"

        '回復水位
        CmtTxt3(5, 1, 1) = "回復水位は"
        CmtTxt3(5, 1, 2) = "ｍと"
        CmtTxt3(5, 1, 3) = "極めて"
        CmtTxt3(5, 1, 4) = "高い。"
        CmtTxt3(5, 2, 1) = ""
        CmtTxt3(5, 2, 2) = ""
        CmtTxt3(5, 2, 3) = ""
        CmtTxt3(5, 2, 4) = "低い。"
        CmtTxt3(5, 3, 1) = ""
        CmtTxt3(5, 3, 2) = ""
        CmtTxt3(5, 3, 3) = "あまり"
        CmtTxt3(5, 3, 4) = "低下しない。"

        CmtTxt3(6, 1, 1) = "水頭は"
        CmtTxt3(6, 1, 2) = "上位区間より"
        CmtTxt3(6, 1, 3) = "明らかに"
        CmtTxt3(6, 1, 4) = "高く"
        CmtTxt3(6, 1, 5) = "被圧水と見られる。"
        CmtTxt3(6, 2, 1) = ""
        CmtTxt3(6, 2, 2) = ""
        CmtTxt3(6, 2, 3) = ""
        CmtTxt3(6, 2, 4) = ""
        CmtTxt3(6, 2, 5) = "被圧水の可能性がある。"
        CmtTxt3(6, 3, 1) = ""
        CmtTxt3(6, 3, 2) = ""
        CmtTxt3(6, 3, 3) = ""
        CmtTxt3(6, 3, 4) = "低い。"
        CmtTxt3(6, 3, 5) = ""
        CmtTxt3(6, 4, 1) = ""
        CmtTxt3(6, 4, 2) = "上位区間と"
        CmtTxt3(6, 4, 3) = ""
        CmtTxt3(6, 4, 4) = ""
        CmtTxt3(6, 4, 5) = "同程度。"
        CmtTxt3(7, 1, 1) = "この区間は"
        CmtTxt3(7, 1, 2) = "に当たる。"

        gyo = 0
        MaxLen = 0
        TxtSet()

        '************* GRIDWINDOW ***********************
        For jj = 0 To 4
            ' With SiyoubanFlg not 0 only the first grid row is used; otherwise rows 0 to 4.
            If SiyoubanFlg <> 0 And jj >= 1 Then
                Exit For
            End If
            If IchiranTxt(1, jj) = "" Then
                Continue For
            End If
            If IchiranTxt(2, jj) <> "" Then '   地層記号ファイルが選択されているとき
                TyujoName = IchiranTxt(2, jj)
                Call ClmRead()      '   地層記号読込み   Globalに情報を入れる
            End If

            For ii = 0 To 99
                If IchiranTxt(0, jj) <> "" And Microsoft.VisualBasic.Strings.Right(IchiranTxt(0, jj), 1) <> "\" Then
                    IchiranTxt(0, jj) += "\"
                End If
                OFName = IchiranTxt(0, jj) + IchiranTxt(1, jj) + ii.ToString("00") + ".AQT"
                Label2.Text = IchiranTxt(1, jj) + ii.ToString("00") + ".AQT の計算中"
                Array.Clear(qt1, 0, qt1.Length)
                Array.Clear(qq1, 0, qq1.Length)
                Array.Clear(wt2, 0, wt2.Length)
                Array.Clear(wwl2, 0, wwl2.Length)

                If Dir(OFName) = "" Then
                    Continue For
                End If

                ' A file that fails to read jumps to OutofGridWin, adding no row and leaving gyo
                ' unchanged; there On Error GoTo -1 ends the handling, so a later file's error is
                ' caught too.
                On Error GoTo OutofGridWin
                Call ReadFile(OFName)
                On Error GoTo 0

                Call CalcOnly()
                If NN99 <> 999 Then
                    Call tousuikeisu()
                End If

                ' Dum2 per row holds 0 borehole, 1 stratum, 2 group label "Boring-" plus the grid
                ' row, 3 k text; Dum5 holds 0 mid-depth, 1 and 2 depths, 3 flow, 4 k, 5
                ' equilibrium level, 6 recovery level.
                Dum2(2, gyo) = "Boring-" & jj.ToString("0")
                Dum2(0, gyo) = Trim(BorNoTxt)
                Dum5(1, gyo) = Dp1
                Dum5(2, gyo) = Dp2

                ' The mid-depth (Dp1 + Dp2) / 2 later decides which sections of the same grid row
                ' lie above another.
                Dum5(0, gyo) = (Dp1 + Dp2) / 2
                KAVQ = AVQ * ((Math.Abs(Dp2 - Dp1)) ^ (-Mkansan))
                If test = 0 Then
                    Dum5(3, gyo) = KAVQ            ' 通常
                Else
                    ' A negative flow marks rows with test ≠ 0; its sign later selects the
                    ' injection wording and the other water-level limits.
                    Dum5(3, gyo) = -KAVQ            ' 水位上昇区間
                End If

                If NN99 <> 999 Then
                    If KexpFlg = 1 Then
                        Dum2(3, gyo) = K88 + "E" + KEX
                    Else
                        Dum2(3, gyo) = K88 + "×10" + KEX
                    End If
                    ' The numeric k is rebuilt from the mantissa and exponent text with Val and
                    ' divided by valKUnit(flgKUnit); a value of 0 selects the not-computable
                    ' wording below.
                    Dum5(4, gyo) = Val(K88 + "E" + KEX) / valKUnit(flgKUnit)
                Else
                    Dum5(4, gyo) = 0
                End If

                Dum5(5, gyo) = W1
                Dum5(6, gyo) = wwl2(N2)
                If IchiranTxt(2, jj) = "" Then
                    Dum2(1, gyo) = ""
                Else
                    For iii = 0 To 19
                        If SouKb(iii) <> "" Then
                            ChisoTxt(1) = SouKb(iii)
                            If Dp1 < SouDp(iii) Then
                                Exit For
                            End If
                        End If
                    Next
                    For iii = 0 To 19
                        If SouKb(iii) <> "" Then
                            ChisoTxt(2) = SouKb(iii)
                            If Dp2 <= SouDp(iii) Then
                                Exit For
                            End If
                        End If
                    Next

                    If ChisoTxt(1) = ChisoTxt(2) Then
                        Dum2(1, gyo) = ChisoTxt(1)
                    Else
                        Dum2(1, gyo) = ChisoTxt(1) + "～" + ChisoTxt(2)
                    End If
                End If
                gyo += 1
OutofGridWin:
                On Error GoTo -1
                Label2.Text = " 印刷待機中"
            Next
        Next
        Label2.Text = " 印刷待機中"

        '       コメント文作成

        DataKazu = gyo - 1

        ' DataKazu now holds the last row index, not a count; with no rows it is -1, the loops
        ' below do not run and only the footer line is written.
        DumN1 = Dum5(0, 0)
        DumN0 = 0
        For j = 0 To DataKazu - 1
            If Dum2(2, j) <> Dum2(2, j + 1) Then
                Exit For
            End If
            If Dum5(0, j) < DumN1 Then
                DumN0 = j
            End If
        Next

        Dum1(0, 0) = Dum2(0, DumN0)
        Dum1(1, 0) = Dum2(1, DumN0)
        Dum1(2, 0) = Dum2(2, DumN0)
        For j = 1 To 6
            Dum6(j, 0) = Dum5(j, DumN0)
        Next

        ' The working copies Dum1 and Dum6 take every collected row, and the sentences are built
        ' from them.
        For iii = 0 To DataKazu
            For j = 0 To 3
                Dum1(j, iii) = Dum2(j, iii)
            Next
            For j = 0 To 6
                Dum6(j, iii) = Dum5(j, iii)
            Next
        Next

        ' jj = 1 marks the first row and any row whose borehole number differs
        ' (case-insensitively) from the previous row; such rows get a heading line and skip the
        ' head comparison.
        For j = 0 To DataKazu
            totalCmt(j) = ""
            jj = 0
            If j > 0 Then
                If StrComp(Dum1(0, j), Dum1(0, j - 1), CompareMethod.Text) <> 0 Then
                    totalCmt(j) = CmtTxt3(1, 1, 1) + Dum1(0, j) & vbLf
                    jj = 1
                End If
            Else
                totalCmt(j) = CmtTxt3(1, 1, 1) + Dum1(0, j) & vbLf
                jj = 1
            End If

            totalCmt(j) = totalCmt(j) & "　(" + CmtTxt3(1, 2, 1) + Dum6(1, j).ToString("0.00") + CmtTxt3(1, 2, 2) + Dum6(2, j).ToString("0.00") + CmtTxt3(1, 2, 3) + ")" + vbLf
            ' FilNum(1) picks the pumping wording for non-negative flow and the injection wording
            ' for negative flow.
            If Dum6(3, j) < 0 Then
                FilNum(1) = 2
            Else
                FilNum(1) = 1
            End If

            ' Flow wording by magnitude: 5 or more gives "極めて多い。", 2 to under 5 "多い。", under 2
            ' "それほど多くない。", under 0.5 "少ない。", with "極めて" also below 0.1; example |Q| = 0.05 gives
            ' FilNum(3) = 1, FilNum(4) = 3 and "…0.05(l/min)と極めて少ない。".
            If Math.Abs(Dum6(3, j)) >= 5 Or Math.Abs(Dum6(3, j)) < 0.1 Then
                FilNum(3) = 1
            Else
                FilNum(3) = 2
            End If
            FilNum(4) = 1

            If Math.Abs(Dum6(3, j)) < 2 Then
                FilNum(4) = 2
            End If
            If Math.Abs(Dum6(3, j)) < 0.5 Then
                FilNum(4) = 3
            End If
            If Math.Abs(Dum6(3, j)) = 0 Then
                FilNum(3) = 2
                If Dum6(3, j) < 0 Then
                    FilNum(4) = 5
                Else
                    FilNum(4) = 4
                End If
            End If
            totalCmt(j) = totalCmt(j) + "　" + CmtTxt3(2, FilNum(1), 1) + Math.Abs(Dum6(3, j)).ToString("0.00") + CmtTxt3(2, 1, 2) + CmtTxt3(2, FilNum(3), 3) + CmtTxt3(2, FilNum(4), 4)

            ' 透水係数
            If Dum6(4, j) = 0 Then
                ' A k of 0 gives "計算不能で", followed by "ほぼ不透水である。" when |flow| is under 1 and
                ' "かなり易透水性である。" otherwise.
                FilNum(2) = 2
                FilNum(3) = 1
                totalCmt(j) = totalCmt(j) + CmtTxt3(3, 1, 1) + CmtTxt3(3, FilNum(2), 2)
                If Math.Abs(Dum6(3, j)) < 1 Then
                    FilNum(4) = 2
                    FilNum(5) = 3
                Else
                    FilNum(4) = 1
                    FilNum(5) = 1
                End If
            Else
                FilNum(2) = 1
                totalCmt(j) = totalCmt(j) + CmtTxt3(3, 1, 1) + Dum1(3, j) + CmtTxt3(3, FilNum(2), 2)
                FilNum(4) = 1
                FilNum(5) = 1
                ' Non-zero k is graded by falling thresholds, each later test overriding the
                ' earlier ones; the limits depend on the clayey option.
                Select Case flgNendoJiban
                    Case 0      '粘性土地盤のときFalse

                        ' Without the clayey option: at least 0.1 "かなり易透水性", under 0.1 "易透水性",
                        ' under 0.001 "難透水性", under 1e-5 "かなり難透水性", under 1e-7 "ほぼ不透水"; k = 5e-4
                        ' passes the 0.1 and 0.001 tests and ends as "難透水性である。".
                        FilNum(3) = 1
                        If Dum6(4, j) < 0.1 Then
                            FilNum(4) = 2
                            FilNum(5) = 1
                        End If
                        If Dum6(4, j) < 0.001 Then
                            FilNum(4) = 2
                            FilNum(5) = 2
                        End If
                        If Dum6(4, j) < 0.00001 Then
                            FilNum(4) = 1
                            FilNum(5) = 2
                        End If
                        If Dum6(4, j) < 0.0000001 Then
                            FilNum(4) = 2
                            FilNum(5) = 3
                        End If
                    ' With the clayey option the prefix "粘性土地盤としては" is kept only while k is at
                    ' least 1e-4; k = 5e-3 gives "粘性土地盤としては易透水性である。".
                    Case 1
                        FilNum(3) = 2
                        If Dum6(4, j) < 0.01 Then
                            FilNum(4) = 2
                            FilNum(5) = 1
                        End If
                        If Dum6(4, j) < 0.0001 Then
                            FilNum(3) = 1
                            FilNum(4) = 2
                            FilNum(5) = 2
                        End If
                        If Dum6(4, j) < 0.00001 Then
                            FilNum(3) = 1
                            FilNum(4) = 1
                            FilNum(5) = 2
                        End If
                        If Dum6(4, j) < 0.0000001 Then
                            FilNum(3) = 1
                            FilNum(4) = 2
                            FilNum(5) = 3
                        End If
                End Select
            End If
            totalCmt(j) = totalCmt(j) + CmtTxt3(3, FilNum(3), 3) + CmtTxt3(3, FilNum(4), 4) + CmtTxt3(3, FilNum(5), 5) & vbLf

            '       平衡水位         
            totalCmt(j) = totalCmt(j) + "　" + CmtTxt3(4, 1, 1) + Dum6(5, j).ToString("0.00") + CmtTxt3(4, 1, 2)

            ' 回復水位
            DumS = Dum6(3, j)
            ' The recovery wording compares the recovery level with fixed limits, with fractions
            ' of the section top Dp1 and with the equilibrium level, using different limits for
            ' non-negative and negative flow; example: flow ≥ 0 and recovery 0.5, below 1, gives
            ' "極めて高い。".
            Select Case DumS
                Case Is >= 0
                    If Dum6(6, j) < 1 Or Dum6(6, j) < Dum6(1, j) * 0.2 Then
                        FilNum(3) = 1
                        FilNum(4) = 1
                    Else
                        If Dum6(6, j) < 2 Or Dum6(6, j) < Dum6(1, j) * 0.5 Then
                            FilNum(3) = 2
                            FilNum(4) = 1
                        Else
                            If Dum6(6, j) < Dum6(5, j) * 0.9 Then
                                FilNum(3) = 2
                                FilNum(4) = 2
                            Else
                                FilNum(3) = 1
                                FilNum(4) = 2
                            End If
                        End If
                    End If
                Case Else
                    ' For negative flow, recovery 0.5 (below 1) gives "低下しない。", and 1.2 with Dp1 =
                    ' 2 fails the first test and meets the 1.5 limit, giving "あまり低下しない。".
                    If Dum6(6, j) < 1 Or Dum6(6, j) < Dum6(1, j) * 0.1 Then
                        FilNum(3) = 2
                        FilNum(4) = 3
                    Else
                        If Dum6(6, j) < 1.5 Or Dum6(6, j) < Dum6(1, j) * 0.3 Then
                            FilNum(3) = 3
                            FilNum(4) = 3
                        Else
                            If Dum6(6, j) < Dum6(5, j) * 0.8 Then
                                FilNum(3) = 2
                                FilNum(4) = 2
                            Else
                                FilNum(3) = 1
                                FilNum(4) = 2
                            End If
                        End If
                    End If
            End Select

            totalCmt(j) = totalCmt(j) + CmtTxt3(5, 1, 1) + Dum6(6, j).ToString("0.00") + CmtTxt3(5, 1, 2)
            totalCmt(j) = totalCmt(j) + CmtTxt3(5, FilNum(3), 3) + CmtTxt3(5, FilNum(4), 4)
            '                        断定2
            If jj = 1 Then
            Else
                ' flgCT(1) keeps the strongest head finding over all sections above this one,
                ' starting from 0.
                flgCT(1) = 0
                For iii = 0 To DataKazu
                    ' Each other row with the same group label and a smaller mid-depth counts as a
                    ' section above, and only non-negative flow in this row is judged. The finding
                    ' is 1 when this row's recovery value is below that section's, and 2 when it
                    ' is more than 0.5 below and the upper section has negative flow or k of at
                    ' least 1e-5.
                    If j <> iii And Dum1(2, j) = Dum1(2, iii) And Dum6(0, j) > Dum6(0, iii) Then
                        DumS = Dum6(3, j)
                        Select Case DumS
                            Case Is >= 0
                                If Dum6(6, j) < Dum6(6, iii) Then
                                    If Dum6(3, iii) < 0 Then
                                        If Dum6(6, j) < Dum6(6, iii) - 0.5 Then
                                            flgCT(1) = 2
                                        Else
                                            If flgCT(1) < 1 Then flgCT(1) = 1
                                        End If
                                    Else
                                        If Dum6(4, iii) >= 10 ^ (-5) And Dum6(6, j) < Dum6(6, iii) - 0.5 Then
                                            flgCT(1) = 2
                                        Else
                                            If flgCT(1) < 1 Then flgCT(1) = 1
                                        End If
                                    End If
                                End If
                            Case Else

                        End Select
                    End If
                Next

                ' Example: recovery 2.0 here against 3.0 in a shallower section with k = 1e-4
                ' gives flgCT(1) = 2 and the "明らかに高く" sentence; with no qualifying section the
                ' sentence is "水頭は上位区間より低い。".
                DumT = ""
                Select Case flgCT(1)
                    Case 2
                        DumT = "水頭は上位区間より明らかに高く被圧水の可能性が大きい。"
                    Case 1
                        DumT = "水頭は上位区間より高く被圧水の可能性がある。"
                    Case Else
                        DumT = "水頭は上位区間より低い。"
                End Select
                totalCmt(j) = totalCmt(j) + DumT

            End If

            If Dum1(1, j) <> "" Then
                totalCmt(j) = totalCmt(j) + vbLf + "　" + CmtTxt3(7, 1, 1) + Dum1(1, j) + CmtTxt3(7, 1, 2)
            End If
        Next

        Label2.Text = " コメントファイル出力中"

        ' The dialog suggests Comment.txt; any result other than OK, or an error while showing it,
        ' jumps to CmtOutError and nothing is written.
        With SaveTextDialog
            .FileName = "Comment.txt"
            .Filter = "テキストファイル (*.txt)|*.txt|すべてのファイル (*.*)|*.*"
            .FilterIndex = 1
            ' ダイアログを表示する
            On Error GoTo CmtOutError
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then
                GoTo CmtOutError
            End If
            SVCmName = .FileName
            On Error GoTo 0

        End With

        ' ファイルに書き込む
        FileNo = FreeFile()
        ' Each comment is written with one PrintLine, and its embedded vbLf characters split it
        ' into several lines in the file; a final line names ProgOwner.
        FileOpen(FileNo, SVCmName, OpenMode.Output)
        For j = 0 To DataKazu
            PrintLine(FileNo, totalCmt(j))
        Next
        PrintLine(FileNo, "Created by EasyAQT/" + ProgOwner)
        FileClose(FileNo)

CmtOutError:

        Label2.Text = " 印刷待機中"

    End Sub
End Class
