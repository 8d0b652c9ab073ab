Imports System.Drawing.Printing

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

        PreviewPrints(DSPreviewDialog1)
    End Sub

    ''' <summary>
    ''' Under Mono the preview's print button (the first of its ToolBar) only logs a line, and the
    ''' preview leaves its PreviewPrintController on the document. This makes the button print and
    ''' gives the document a printer's controller again when the preview closes, as Windows does;
    ''' there the dialog has no ToolBar. Mono's PrintDialog, on OK, wraps the document's controller
    ''' in a PrintControllerWithStatusDialog, and Mono's preview control sets its own controller
    ''' only when the document has no such wrapper; so the document gets a printer's controller
    ''' when the preview loads, too, or the next preview would print.
    ''' </summary>
    Friend Shared Sub PreviewPrints(ByVal dlg As PrintPreviewDialog)
        For Each c As Control In dlg.Controls
            If TypeOf c Is ToolBar Then
                AddHandler CType(c, ToolBar).ButtonClick,
                    Sub(s As Object, e As ToolBarButtonClickEventArgs)
                        If CType(c, ToolBar).Buttons.IndexOf(e.Button) = 0 Then
                            dlg.Document.PrintController = New StandardPrintController()
                            dlg.Document.Print()
                        End If
                    End Sub
                AddHandler dlg.Load, Sub() dlg.Document.PrintController = New StandardPrintController()
                AddHandler dlg.FormClosed, Sub() dlg.Document.PrintController = New StandardPrintController()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads one test and computes k, in the order the result list uses.
    ''' </summary>
    Private Sub ReadAndCalc(ByVal FName As String)
        Array.Clear(qt1, 0, qt1.Length)
        Array.Clear(qq1, 0, qq1.Length)
        Array.Clear(wt2, 0, wt2.Length)
        Array.Clear(wwl2, 0, wwl2.Length)
        ReadFile(FName)
        CalcOnly()
        If NN99 <> 999 Then
            tousuikeisu()
        End If
    End Sub

    ''' <summary>
    ''' Opens a test file; a file that cannot be read is reported and the window goes on. k is
    ''' shown as the text file writes it, or as a dash when it was not computed.
    ''' </summary>
    Friend Sub OpenTest(ByVal FName As String)
        OFName = FName
        WLFname = FName
        Try
            ReadAndCalc(OFName)
        Catch exc As Exception
            MessageBox.Show(exc.Message, "エラーメッセージ")
            Exit Sub
        End Try
        LblTest.Text = "孔番：" + BorNoTxt + "　　試験深度：" + Dp1.ToString("0.00") + "～" + Dp2.ToString("0.00") + " (GL-m)" + vbCrLf +
            "Q = " + Qtxt + " l/min　　k = " + If(NN99 = 999, "－", K88 + "×10" + KEX + " " + txtKUnit(flgKUnit))
    End Sub

    ''' <summary>
    ''' Saves the open test as AQT002. SaveFile's nncalc undoes the x10 of Keisan 1 times, so
    ''' CalcOnly restores them for the sheet.
    ''' </summary>
    Friend Sub SaveTest(ByVal FName As String)
        SVName = FName
        SaveFile(SVName)
        WLFname = SVName
        CalcOnly()
    End Sub

    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click
        With AqtOpenDialog
            .FilterIndex = 1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                OpenTest(.FileName)
            End If
        End With
    End Sub

    Private Sub BtnSaveAs_Click(sender As Object, e As EventArgs) Handles BtnSaveAs.Click
        With AqtSaveDialog
            .FileName = WLFname
            .FilterIndex = 1
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                SaveTest(.FileName)
            End If
        End With
    End Sub

    Private Sub BtnDSPrint_Click(sender As Object, e As EventArgs) Handles BtnDSPrint.Click
        flgCont = 0
        pageCount = 1
        ShowDSPreview()
    End Sub

    ''' <summary>
    ''' Shows the data-sheet preview at 90% of the screen height with the A4 side ratio.
    ''' </summary>
    Friend Sub ShowDSPreview()
        DSPreviewDialog1.Height = Screen.PrimaryScreen.Bounds.Height * 0.9
        DSPreviewDialog1.Width = DSPreviewDialog1.Height * 0.7070707070707071
        DSPreviewDialog1.StartPosition = FormStartPosition.CenterScreen
        DSPreviewDialog1.ShowDialog()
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

    ''' <summary>
    ''' Draws Ntxt centred on (x, y) in mm.
    ''' </summary>
    Private Sub CenterText(g As Graphics, Ntxt As String, fnt As Font, x As Single, y As Single)
        g.DrawString(Ntxt, fnt, Brushes.Black, x * VwfnScl - g.MeasureString(Ntxt, fnt).Width / 2, y * VwfnScl - g.MeasureString(Ntxt, fnt).Height / 2)
    End Sub

    ''' <summary>
    ''' Draws one data sheet: the header table, the graph of the drawdowns with the fitted line and
    ''' the two reading tables. With flgCont = 1 the page's test is read from PrintFiles, one page per
    ''' file; with flgCont = 0 it is the test open in this window.
    ''' </summary>
    Private Sub PrintDataSheet1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDataSheet1.PrintPage
        Dim i, jj, nDec, nBlk, nRow As Integer
        Dim Scale1 As Single
        Dim Scale2 As Single
        Dim hMargin As Single
        Dim vMargin As Single
        Dim TMax, YTop, YStep, DumN, V1, V2, XX As Single
        Dim MarkFlg As Boolean
        Dim g As Graphics = e.Graphics
        Dim fnt1 As New Font("ＭＳ 明朝", 20)
        Dim fnt2 As New Font("ＭＳ ゴシック", 7)
        Dim fnt3 As New Font("ＭＳ ゴシック", 8)
        Dim fnt4 As New Font("ＭＳ ゴシック", 9)
        Dim fnt5 As New Font("ＭＳ ゴシック", 10)

        If flgCont = 1 Then
            ReadAndCalc(PrintFiles(pageCount - 1))
        End If

        VwfnScl = 3.9370077F
        Scale1 = 1 * VwfnScl
        Scale2 = 1 * VwfnScl
        cy0 = 30
        cx0 = 25

        '   ハードウェアーによる印刷余白
        hMargin = PrintDataSheet1.DefaultPageSettings.HardMarginX
        vMargin = PrintDataSheet1.DefaultPageSettings.HardMarginY
        If PrintDataSheet1.PrintController.IsPreview = False Then
            g.TranslateTransform((cx0 * Scale1) - hMargin, (cy0 * Scale2) - vMargin)
        Else
            g.TranslateTransform((cx0 * Scale1), (cy0 * Scale2))
        End If

        Dim cpen0 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(1) * Scale1)
        Dim cpen2 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(2) * Scale1)
        Dim cpen3 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(3) * Scale1)
        Dim cpen5 As System.Drawing.Pen = New System.Drawing.Pen(ColorTranslator.FromOle(QBColor(GCol(1))), 0.1 * Scale1)
        Dim cpen6 As System.Drawing.Pen = New System.Drawing.Pen(ColorTranslator.FromOle(QBColor(GCol(1))), 0.2 * Scale1)
        Dim cpen7 As System.Drawing.Pen = New System.Drawing.Pen(ColorTranslator.FromOle(QBColor(GCol(2))), 0.2 * Scale1)
        Dim cpen8 As System.Drawing.Pen = New System.Drawing.Pen(ColorTranslator.FromOle(QBColor(GCol(3))), 0.3 * Scale1)
        Dim cpen9 As System.Drawing.Pen = New System.Drawing.Pen(Color.Black, PLWid2(4) * Scale1)

        If Siyouban = 1 Then
            g.DrawString("試用版", fnt1, Brushes.Black, 170 * Scale1 - g.MeasureString("試用版", fnt1).Width, -12 * Scale2)
        End If

        '------------------------ 見出しの表
        cx(0) = 0
        cx(1) = 28
        cx(2) = 85
        cx(3) = 113
        cx(4) = 170
        For i = 0 To 4
            cy(i) = i * 7
        Next
        For i = 1 To 3
            g.DrawLine(cpen0, cx(0) * Scale1, cy(i) * Scale2, cx(4) * Scale1, cy(i) * Scale2)
        Next
        g.DrawLine(cpen0, cx(1) * Scale1, cy(0) * Scale2, cx(1) * Scale1, cy(4) * Scale2)
        g.DrawLine(cpen0, cx(3) * Scale1, cy(1) * Scale2, cx(3) * Scale1, cy(4) * Scale2)
        g.DrawLine(cpen2, cx(2) * Scale1, cy(1) * Scale2, cx(2) * Scale1, cy(4) * Scale2)
        g.DrawRectangle(cpen3, cx(0) * Scale1, cy(0) * Scale2, cx(4) * Scale1, cy(4) * Scale2)

        CenterText(g, "調査名", fnt4, (cx(0) + cx(1)) / 2, 3.5)
        CenterText(g, Chosamei, fnt5, (cx(1) + cx(4)) / 2, 3.5)
        CenterText(g, "孔　番", fnt4, (cx(0) + cx(1)) / 2, 10.5)
        CenterText(g, BorNoTxt, fnt5, (cx(1) + cx(2)) / 2, 10.5)
        CenterText(g, "試験深度", fnt4, (cx(2) + cx(3)) / 2, 10.5)
        CenterText(g, Dp1.ToString("0.00") + "～" + Dp2.ToString("0.00") + " (GL-m)", fnt5, (cx(3) + cx(4)) / 2, 10.5)
        CenterText(g, "平衡水位 W1", fnt4, (cx(0) + cx(1)) / 2, 17.5)
        CenterText(g, W1.ToString("0.00") + " (GL-m)", fnt5, (cx(1) + cx(2)) / 2, 17.5)
        CenterText(g, "基準水位 W0", fnt4, (cx(2) + cx(3)) / 2, 17.5)
        CenterText(g, W0.ToString("0.00") + " (GL-m)", fnt5, (cx(3) + cx(4)) / 2, 17.5)
        CenterText(g, "揚(注)水量 Q", fnt4, (cx(0) + cx(1)) / 2, 24.5)
        CenterText(g, Qtxt + " (l/min)", fnt5, (cx(1) + cx(2)) / 2, 24.5)
        CenterText(g, "透水係数 k", fnt4, (cx(2) + cx(3)) / 2, 24.5)
        If NN99 <> 999 Then
            ' The exponent is drawn in the small font after "×10", raised like the list's.
            Ntxt = K88 + "×10"
            XX = (cx(3) + cx(4)) / 2 * Scale1 - g.MeasureString(Ntxt + KEX + " " + txtKUnit(flgKUnit), fnt5).Width / 2
            g.DrawString(Ntxt, fnt5, Brushes.Black, XX, 24.5 * Scale2 - g.MeasureString(Ntxt, fnt5).Height / 2)
            XX = XX + g.MeasureString(Ntxt, fnt5).Width
            g.DrawString(KEX, fnt2, Brushes.Black, XX, 24.5 * Scale2 - g.MeasureString(Ntxt, fnt5).Height * 0.75)
            XX = XX + g.MeasureString(KEX, fnt2).Width
            g.DrawString(" " + txtKUnit(flgKUnit), fnt5, Brushes.Black, XX, 24.5 * Scale2 - g.MeasureString(Ntxt, fnt5).Height / 2)
        Else
            CenterText(g, "－", fnt5, (cx(3) + cx(4)) / 2, 24.5)
        End If

        '------------------------ グラフ  SR×100(cm) と T3(対数)
        ' cx(5)-cx(6) and cy(5)-cy(6) frame the graph; the T3 axis spans nDec whole decades from 1.
        cx(5) = 15
        cx(6) = 165
        cy(5) = 38
        cy(6) = 133
        TMax = 1
        YTop = 0
        For jj = 1 To N2
            If T3(jj) > TMax Then TMax = T3(jj)
            If SR(jj) * 100 > YTop Then YTop = SR(jj) * 100
        Next
        nDec = lg10(TMax)
        ' A step of 1, 2 or 5 times a power of ten gives 2 to 10 divisions.
        YStep = 10
        If YTop > 0 Then
            YStep = Math.Pow(10, Int(Math.Log10(YTop)))
            If YTop / YStep <= 2 Then
                YStep = YStep / 5
            ElseIf YTop / YStep <= 5 Then
                YStep = YStep / 2
            End If
        End If
        YTop = YStep * Math.Max(1, Math.Ceiling(YTop / YStep))

        Dim GX As Func(Of Double, Single) = Function(T) cx(5) + (cx(6) - cx(5)) * Math.Log10(T) / nDec
        Dim GY As Func(Of Double, Single) = Function(V) cy(6) - (cy(6) - cy(5)) * V / YTop

        For i = 0 To nDec - 1
            For jj = 2 To 9
                XX = GX(jj * 10 ^ i)
                g.DrawLine(cpen5, XX * Scale1, cy(5) * Scale2, XX * Scale1, cy(6) * Scale2)
            Next
        Next
        For i = 0 To nDec
            XX = GX(10 ^ i)
            g.DrawLine(cpen6, XX * Scale1, cy(5) * Scale2, XX * Scale1, cy(6) * Scale2)
            CenterText(g, (10 ^ i).ToString("0"), fnt3, XX, cy(6) + 3)
        Next
        DumN = 0
        Do While DumN <= YTop + YStep / 2
            g.DrawLine(cpen5, cx(5) * Scale1, GY(DumN) * Scale2, cx(6) * Scale1, GY(DumN) * Scale2)
            Ntxt = DumN.ToString("0.###")
            g.DrawString(Ntxt, fnt3, Brushes.Black, (cx(5) - 1) * Scale1 - g.MeasureString(Ntxt, fnt3).Width, GY(DumN) * Scale2 - g.MeasureString(Ntxt, fnt3).Height / 2)
            DumN = DumN + YStep
        Loop
        g.DrawRectangle(cpen2, cx(5) * Scale1, cy(5) * Scale2, (cx(6) - cx(5)) * Scale1, (cy(6) - cy(5)) * Scale2)
        If Keisan = 1 Then
            CenterText(g, "t'", fnt4, (cx(5) + cx(6)) / 2, cy(6) + 7.5)
        Else
            CenterText(g, "t/t'", fnt4, (cx(5) + cx(6)) / 2, cy(6) + 7.5)
        End If
        CenterText(g, "s'(cm)", fnt4, cx(5), cy(5) - 3)

        ' Points as small circles; an excluded point is drawn too, and marked in the table.
        For jj = 1 To N2
            If T3(jj) >= 1 Then
                g.DrawEllipse(cpen7, (GX(T3(jj)) - 0.8F) * Scale1, (GY(SR(jj) * 100) - 0.8F) * Scale2, 1.6F * Scale1, 1.6F * Scale2)
            End If
        Next

        If NN99 <> 999 Then
            g.SetClip(New RectangleF(cx(5) * Scale1, cy(5) * Scale2, (cx(6) - cx(5)) * Scale1, (cy(6) - cy(5)) * Scale2))
            g.DrawLine(cpen8, cx(5) * Scale1, GY(BMAX0) * Scale2, cx(6) * Scale1, GY(BMAX0 + BMAX1 * nDec) * Scale2)
            ' ΔS' is the change of the line over one log cycle, drawn on the first decade whose
            ' starting point on the line lies inside the graph, clipped as the line is. Its value
            ' stands beside the middle of the part of the vertical segment that is drawn; on the
            ' graph's right edge it stands on the left, so that it stays on the page.
            For i = 0 To nDec - 1
                V1 = BMAX0 + BMAX1 * i
                V2 = V1 + BMAX1
                If V1 >= 0 And V1 <= YTop Then
                    g.DrawLine(cpen9, GX(10 ^ i) * Scale1, GY(V1) * Scale2, GX(10 ^ (i + 1)) * Scale1, GY(V1) * Scale2)
                    g.DrawLine(cpen9, GX(10 ^ (i + 1)) * Scale1, GY(V1) * Scale2, GX(10 ^ (i + 1)) * Scale1, GY(V2) * Scale2)
                    g.ResetClip()
                    V2 = Math.Min(Math.Max(V2, 0), YTop)
                    Ntxt = "ΔS'=" + Math.Abs(BMAX1).ToString("0.00") + "cm"
                    XX = (GX(10 ^ (i + 1)) + 1.5F) * Scale1
                    If i = nDec - 1 Then XX = (GX(10 ^ (i + 1)) - 1.5F) * Scale1 - g.MeasureString(Ntxt, fnt4).Width
                    g.DrawString(Ntxt, fnt4, Brushes.Black, XX, GY((V1 + V2) / 2) * Scale2 - g.MeasureString(Ntxt, fnt4).Height / 2)
                    Exit For
                End If
            Next
            g.ResetClip()
        End If

        '------------------------ 記事
        g.DrawString("記事：" + kiji, fnt4, Brushes.Black, cx(0) * Scale1, (cy(6) + 11) * Scale2)

        '------------------------ 揚水データと水位データの表
        ' Rows of 3 mm under an 8 mm head; the levels run on in blocks of 25 rows.
        GyoH = 3
        cy(7) = 152
        cy(8) = cy(7) + 8
        cx(7) = 0
        cx(8) = 7
        cx(9) = 19
        cx(10) = 32
        g.DrawRectangle(cpen2, cx(7) * Scale1, cy(7) * Scale2, (cx(10) - cx(7)) * Scale1, (8 + N1 * GyoH) * Scale2)
        g.DrawLine(cpen0, cx(7) * Scale1, cy(8) * Scale2, cx(10) * Scale1, cy(8) * Scale2)
        g.DrawLine(cpen0, cx(8) * Scale1, cy(7) * Scale2, cx(8) * Scale1, (cy(8) + N1 * GyoH) * Scale2)
        g.DrawLine(cpen0, cx(9) * Scale1, cy(7) * Scale2, cx(9) * Scale1, (cy(8) + N1 * GyoH) * Scale2)
        CenterText(g, "No", fnt2, (cx(7) + cx(8)) / 2, cy(7) + 4)
        CenterText(g, "時間", fnt2, (cx(8) + cx(9)) / 2, cy(7) + 2.3)
        CenterText(g, "(min)", fnt2, (cx(8) + cx(9)) / 2, cy(7) + 5.7)
        CenterText(g, "揚水量", fnt2, (cx(9) + cx(10)) / 2, cy(7) + 2.3)
        CenterText(g, "(l)", fnt2, (cx(9) + cx(10)) / 2, cy(7) + 5.7)
        For jj = 1 To N1
            DumN = cy(8) + (jj - 0.5) * GyoH
            CenterText(g, jj.ToString("0"), fnt2, (cx(7) + cx(8)) / 2, DumN)
            CenterText(g, qt1(jj).ToString("0.0"), fnt2, (cx(8) + cx(9)) / 2, DumN)
            CenterText(g, qq1(jj).ToString("0.00"), fnt2, (cx(9) + cx(10)) / 2, DumN)
        Next

        nBlk = Math.Max(1, Int((N2 + 24) / 25))
        For i = 0 To nBlk - 1
            nRow = Math.Min(25, N2 - i * 25)
            cx(11) = 36 + i * 33
            g.DrawRectangle(cpen2, cx(11) * Scale1, cy(7) * Scale2, 33 * Scale1, (8 + nRow * GyoH) * Scale2)
            g.DrawLine(cpen0, cx(11) * Scale1, cy(8) * Scale2, (cx(11) + 33) * Scale1, cy(8) * Scale2)
            For jj = 0 To 2
                g.DrawLine(cpen0, (cx(11) + 6 + jj * 9) * Scale1, cy(7) * Scale2, (cx(11) + 6 + jj * 9) * Scale1, (cy(8) + nRow * GyoH) * Scale2)
            Next
            CenterText(g, "No", fnt2, cx(11) + 3, cy(7) + 4)
            CenterText(g, "時間", fnt2, cx(11) + 10.5, cy(7) + 2.3)
            CenterText(g, "(min)", fnt2, cx(11) + 10.5, cy(7) + 5.7)
            CenterText(g, "水位", fnt2, cx(11) + 19.5, cy(7) + 2.3)
            CenterText(g, "(GL-m)", fnt2, cx(11) + 19.5, cy(7) + 5.7)
            CenterText(g, "降下量", fnt2, cx(11) + 28.5, cy(7) + 2.3)
            CenterText(g, "(m)", fnt2, cx(11) + 28.5, cy(7) + 5.7)
            For jj = i * 25 + 1 To i * 25 + nRow
                DumN = cy(8) + (jj - i * 25 - 0.5) * GyoH
                ' "*" marks a point left out of the fit.
                If IntNoUse(jj) <> 0 Then
                    MarkFlg = True
                    CenterText(g, "*" + jj.ToString("0"), fnt2, cx(11) + 3, DumN)
                Else
                    CenterText(g, jj.ToString("0"), fnt2, cx(11) + 3, DumN)
                End If
                CenterText(g, wt2(jj).ToString("0.0"), fnt2, cx(11) + 10.5, DumN)
                CenterText(g, wwl2(jj).ToString("0.00"), fnt2, cx(11) + 19.5, DumN)
                CenterText(g, SR(jj).ToString("0.00"), fnt2, cx(11) + 28.5, DumN)
            Next
        Next
        If MarkFlg Then
            g.DrawString("* 透水係数の計算に使わない点", fnt2, Brushes.Black, cx(7) * Scale1, (cy(8) + Math.Min(25, Math.Max(N1, N2)) * GyoH + 1) * Scale2)
        End If

        Dim sf As StringFormat = New StringFormat()
        sf.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(ProgOwner, fnt3, Brushes.Black, (-cx0 + 1) * Scale1, (cy(8) + 25 * GyoH) * Scale2 - g.MeasureString(ProgOwner, fnt3).Width, sf)
        sf.Dispose()

        fnt1.Dispose()
        fnt2.Dispose()
        fnt3.Dispose()
        fnt4.Dispose()
        fnt5.Dispose()
        cpen0.Dispose()
        cpen2.Dispose()
        cpen3.Dispose()
        cpen5.Dispose()
        cpen6.Dispose()
        cpen7.Dispose()
        cpen8.Dispose()
        cpen9.Dispose()
        g = Nothing

        If flgCont = 1 And pageCount < MaxPage Then
            e.HasMorePages = True
            pageCount += 1
        Else
            e.HasMorePages = False
            pageCount = 1
        End If

    End Sub
End Class
