' Keeps one test's readings in module-level arrays that all its routines share: a flow table in
' qt1/qq1 and a water-level table in wt2/wwl2, with a per-point exclusion flag. ReadFile fills
' them from one of four text layouts chosen by the first field, and SaveFile writes them back in
' the AQT002 layout. nncalc or CalcOnly must run before tousuikeisu, because the regression reads
' the T3 and SR arrays and the SMQ total they build. tousuikeisu leaves its result as mantissa K88
' and exponent KEX. ClmRead and ClmSave load and store up to 20 depth/label pairs in SouDp and
' SouKb.
Imports VB = Microsoft.VisualBasic
Imports System.Math

Module AqtModule1

    Private X(100), Y(100) As Single
    Public Qtxt$
    Public FileVer$
    Public BorNoTxt$

    Public HenkouFlg As Short
    Public WLFname$
    Public Ntxt$

    ''' <summary>
    ''' The flow table sits at indices 0 to N1, and row 0 is an origin row that the SMQ sums skip;
    ''' the level table below sits at 1 to N2.
    ''' </summary>
    Public qt1(20), qq1(20) As Single
    Public wt2(100), wwl2(100) As Single    'ステップ毎観測データ
    Public t2(100), T3(100), SR(100) As Single '経過時間,細孔近似直線時間,降下量
    ''' <summary>
    ''' A nonzero entry drops that level point from the regression in tousuikeisu.
    ''' </summary>
    Public IntNoUse(100) As Short
    Public N2 As Integer '総データ数

    Public siken(2) As String '試験名：siken(0)：現場透水試験など
    Public Yokojiku(10) As String 'データ種類
    Public Rownow As Short
    Public LWid(5), PLWid(5), GCol(5) As Short
    Public PLWid2(5) As Single
    Public CntFulName(4) As String

    Public inidata(50) As String '設定フォルダー保存用文字列

    Public Chosamei$

    Public Ttxt$  '改行文字列
    Public kaigyo, gyo As Integer '改行位置までの文字数,総文字数,改行分割用の変数

    Public DriftX As Single
    Public DriftY As Single

    Public Dp1!
    Public lowerdep! '上限値
    Public upperdep! '下限値
    Public Dp2!
    Public W0!    '現場透水用
    Public W1!    '室内試験用
    Public maewl!   '前点の水位降下
    Public heikouwl! '平衡水位降下
    Public SSR!
    Public AVQ!
    Public S!

    Public SVTName$
    Public SVCmName$
    Public OFName$
    Public SVName$

    Public Y70!, X70!, X71!, Y71!
    ''' <summary>
    ''' tousuikeisu sets this to 999 on any error, and nothing in this module clears it again.
    ''' </summary>
    Public TousuiErr As Short

    Public Keisan As Short
    Public DefKeisan As Short

    Public S10 As Short

    ''' <summary>
    ''' Number of points in each regression window of tousuikeisu; 1 or less becomes 4, and 999
    ''' marks a failed calculation.
    ''' </summary>
    Public NN99!
    Public test As Short
    Public N1 As Integer
    Public Mkansan As Short  'm単位に換算する場合
    Public Twmm!

    Public SMQ!, L10!, VwfnScl!, TT0!, BMAX0!, TD99!, BMAX1!
    Public K999!

    Public kiji$
    Public K88, KEX As String

    Public obj

    Public PgLine As Short
    Public MaxGyo As Short
    Public ChangeTxt$
    Public ChangeFlg As Short
    Public DataKazu As Short

    Public CPFutosa As Short '1:全ファイルチェックあり 0:全ファイルチェックなし
    Public DefPSize As Short '1:A3 0:A4
    Public DefPOri As Short '1:A3横 0:A3縦

    Public PageTxt$ '印刷ページ指示用
    Public DefDirTxt$ '設定データ記憶用フォルダー
    Public ans As DialogResult
    Public MaxPage As Integer
    Public Pieces() As String
    Public A4Lck As Short

    Public ProgOwner$
    Public UserName$
    Public CancelFlg As Short
    Public Siyouban As Short
    Public SiyoubanFlg As Short
    Public KexpFlg As Short
    Public dSAdjust As Short '粒径加積曲線軸自動調節
    Public flgKUnit As Short
    Public flgCont As Short

    ''' <summary>
    ''' Scratch values shared across routines: ReadFile and ClmRead discard fields into DumT, and
    ''' tousuikeisu counts the used points in DumN.
    ''' </summary>
    Private DumT$
    Private DumN!

    Public cx0!, cy0!

    Public Dai1Txt(20) As String '第１画面
    Public cx(20), cy(20) As Single
    Public ChisoTxt(5) As String  '第1画面
    Public Hyodait1(5) As String '第2画面
    Public Hyodait2(5) As String '第2画面
    Public Hyodait3(1, 2) As String '樹木試験箇所第2画面
    Public IchiranTxt(2, 100) As String
    Public TyujoName$
    Public TyujoPath$
    Public ClmName$
    Public DataTxt(10) As String

    Public MaxS!, GyoH!

    Public BVNums As Integer
    Public TxtLine(10, 200) As String
    Public pageCount As Integer
    Public PrintFiles(200) As String

    Public txtKUnit(5) As String   '透水係数単位
    Public valKUnit(5) As Single   '透水係数単位値
    Public kFom(10) As String         '粒径加積曲線軸コード

    Public SouDp(20) As Single
    Public SouKb(20) As String

    ''' <summary>
    ''' Returns the character width of the integer part of X, counting a minus sign, capped at 8
    ''' digits; e.g. -250 gives 3 digits plus 1 for the sign, so 4, and any value with magnitude
    ''' below 1 gives 1.
    ''' </summary>
    Public Function lg10(ByRef X As Single) As Integer
        Dim Y As Integer
        Y = 1
        If (Math.Abs(X) >= 10) Then Y = 2
        If (Math.Abs(X) >= 100) Then Y = 3
        If (Math.Abs(X) >= 1000) Then Y = 4
        If (Math.Abs(X) >= 10000) Then Y = 5
        If (Math.Abs(X) >= 100000) Then Y = 6
        If (Math.Abs(X) >= 1000000) Then Y = 7
        If (Math.Abs(X) >= 10000000) Then Y = 8
        If (X < 0) Then Y = Y + 1
        lg10 = Y
    End Function

    Sub nncalc()

        Dim j As Integer

        ' Starts at j = 1, so the origin row qq1(0) never enters the flow total.
        SMQ = 0
        For j = 1 To N1
            SMQ = SMQ + qq1(j)
        Next j

        SSR = Math.Abs(W0 - W1) '全水位降下量


        For j = 1 To N2

            ' Level times are counted from the end of the flow stage: e.g. qt1(N1) = 600 and
            ' wt2(j) = 60 give t2 = 660.
            t2(j) = qt1(N1) + wt2(j) '全経過時間
            Select Case Keisan
                Case 0 'バウワーの式用
                    ' With the numbers above, T3 = 660 / 60 = 11; a zero wt2 gives an infinite
                    ' Single rather than an exception.
                    T3(j) = t2(j) / wt2(j)
                Case 1 '定体積法用
                    T3(j) = wt2(j)
            End Select
            SR(j) = Math.Abs(wwl2(j) - W0) '全水位降下量

        Next j

        ' For any Keisan other than 0 or 1, T3 and DriftX keep their previous values.
        Select Case Keisan
            Case 0 'バウワーの式
                DriftX = 1
            Case 1 '定体積
                DriftX = 1
        End Select

    End Sub

    '    試験終了後すぐに必要なデータだけ計算し透水係数計算を行う

    Sub CalcOnly()

        Dim j As Integer

        SMQ = 0

        For j = 1 To N1

            SMQ = SMQ + qq1(j)

        Next j

        ' Single division, so a zero final flow time gives Infinity or NaN instead of an error.
        AVQ = SMQ / qt1(N1) '平均透水流量 ml/s


        SSR = Math.Abs(W0 - W1) '全水位降下量


        For j = 1 To N2

            t2(j) = qt1(N1) + wt2(j) '全経過時間
            Select Case Keisan
                Case 0 'バウワーの式用
                    T3(j) = t2(j) / wt2(j)
                Case 1 '定体積法用
                    ' Here case 1 scales wt2 by 10, which nncalc does not do, so T3 depends on
                    ' which of the two routines ran last.
                    T3(j) = wt2(j) * 10 '透水係数表示用倍率変更（2011/8/12)
            End Select
            SR(j) = Math.Abs(wwl2(j) - W0) '全水位降下量

        Next j

    End Sub
    Sub tousuikeisu()
        '===========================================
        '帯水上部を通気している場合の透水係数計算
        'バウワーの式（帯水層の透気・透水性，地下水と井戸，Vol.12，pp.57-61，1987）再現Ver. (99.1.13)
        'l2=1.0
        '2002.6.3                Log10で回帰する

        Dim i As Integer
        Dim GX As Single
        Dim GY As Single
        Dim SXX As Single
        Dim SYY As Single
        Dim SXY As Single
        Dim AVX, AVY, DXX, DYY, DXY As Single
        Dim BMAX As Single
        Dim AMAX As Single
        Dim EX, e1 As Single
        Dim GX1(100), GY1(100) As Single
        Dim N99p As Integer
        Dim jj As Single
        Dim WinOfs As Single

        ' Guards the divisions by NN99 below and gives the window size a default.
        If NN99 <= 1 Then NN99 = 4

        Try


            ' BMAX1 restarts at 0 on each call, but BMAX0 keeps its last value when no window is
            ' fitted.
            BMAX1 = 0.0
            DumN = 0
            Dim T4(100) As Single
            Dim SR1(100) As Single
            ' Copies the used points into T4 and SR1 so that they are numbered 1 to DumN with no
            ' gaps, and the windows slide over only those points.
            For i = 1 To N2
                '透水係数計算に含まない点
                If IntNoUse(i) = 0 Then
                    DumN = DumN + 1
                    T4(CType(DumN, Integer)) = T3(i)
                    SR1(CType(DumN, Integer)) = SR(i)
                End If
            Next i

            ' E.g. 10 used points and NN99 = 4 give offsets 0..6, covering points 1-4 through
            ' 7-10. With fewer used points than NN99 no window runs, BMAX1 stays 0 and the
            ' calculation fails below.
            N99p = CType(DumN - NN99, Integer)
            For WinOfs = 0 To N99p
                GX = 0
                GY = 0
                SXX = 0
                SYY = 0
                SXY = 0
                For jj = 1 To NN99
                    i = CType(WinOfs + jj, Integer)

                    ' The fit is on log10 of time against drop × 100; a T3 of 0 gives negative
                    ' infinity here.
                    GX1(i) = Math.Log(T4(i)) / Math.Log(10)
                    GY1(i) = SR1(i) * 100

                    GX = GX + GX1(i)
                    SXX = SXX + GX1(i) ^ 2
                    GY = GY + GY1(i)
                    SYY = SYY + GY1(i) ^ 2
                    SXY = SXY + GX1(i) * GY1(i)
                Next jj

                ' Least-squares line per window: for x = 0,1,2,3 and y = 0,10,20,30, GX = 6, GY =
                ' 60, SXX = 14, SXY = 140, so DXX = 5, DXY = 50, the slope is 10 and the intercept
                ' is 0.
                AVX = GX / NN99
                AVY = GY / NN99
                DXX = SXX - GX * GX / NN99
                DYY = SYY - GY * GY / NN99
                DXY = SXY - GX * GY / NN99

                BMAX = DXY / DXX
                AMAX = AVY - BMAX * AVX


                ' The strict comparison keeps the earliest window when slopes tie, and a NaN slope
                ' is never chosen.
                If (Math.Abs(BMAX) > Math.Abs(BMAX1)) Then
                    BMAX1 = BMAX '最大傾きを示す回帰直線の傾き
                    BMAX0 = AMAX '最大傾きを示す回帰直線の切片
                End If

            Next WinOfs

            TT0 = SMQ * 1000 / (qt1(N1) * 60) '平均透水流量 l/min
            ' Shows the same value as AVQ, as text with two decimals.
            Qtxt = (SMQ / qt1(N1)).ToString("0.00")

            TD99 = (Dp2 - Dp1) * 100 'cm

            ' Single division by zero would not throw, so a missing slope is raised explicitly to
            ' reach the error path.
            If BMAX1 = 0 Then Throw New DivideByZeroException()
            K999 = CType((2.3 * TT0 * valKUnit(flgKUnit)) / (12.56636 * TD99 * Math.Abs(BMAX1)), Single)

            ' Int floors toward negative infinity, so K999 = 0.000345 gives log10 = -3.46, EX =
            ' -4, e1 = 3.45, K88 "3.45" and KEX "-4".
            EX = CType(Int(Math.Log(K999) / Math.Log(10)), Single)
            KEX = EX.ToString("0")
            e1 = CType(K999 / (Math.Pow(10, EX)), Single)
            K88 = e1.ToString("0.00")

        Catch exc As Exception

            ' Once NN99 is 999, the next call fits no window and fails again, until NN99 is set to
            ' a usable size.
            NN99 = 999

            TousuiErr = 999
            MessageBox.Show("透水係数計算エラー　" & exc.Message, "エラーメッセージ")

        End Try

    End Sub
    '===================================
    Sub SaveFile(ByRef SVName As String)

        Dim FileNum As Integer
        Dim j As Integer

        ' When the flag is 1, nothing is written and any existing file is left as it is.
        If (SiyoubanFlg = 1) Then Exit Sub
        ' Refreshes SMQ, SSR, t2, T3, SR and DriftX; none of these is written, because the file
        ' holds only raw readings.
        nncalc()
        FileNum = FreeFile()
        FileOpen(FileNum, SVName, OpenMode.Output)
        ' Field order must match the AQT002 branch of ReadFile. Strings that no reader has set are
        ' Nothing, which the runtime writes as #ERROR 448#, so & "" writes them as "".
        WriteLine(FileNum, "AQT002", Chosamei & "")
        WriteLine(FileNum, BorNoTxt, Dp1, Dp2, W0, W1) '前データ
        ' Writes the number of flow rows (indices 0 to N1); ReadFile subtracts one to turn it back
        ' into the last index.
        WriteLine(FileNum, N1 + 1, N2, test, NN99)

        WriteLine(FileNum, Keisan, Qtxt & "", K88 & "", KEX & "") '後データ
        ' Four filler fields that ReadFile reads into DumT and discards.
        WriteLine(FileNum, "re", "se", "r", "ve")
        WriteLine(FileNum, kiji & "")

        For j = 0 To N1
            WriteLine(FileNum, qt1(j), qq1(j))
        Next

        For j = 1 To N2
            WriteLine(FileNum, wt2(j), wwl2(j), IntNoUse(j))
        Next
        FileClose(FileNum)

    End Sub

    ''' <summary>
    ''' ReadFile has no Try block, so the file is closed here before the exception leaves it.
    ''' </summary>
    Private Sub CloseAndRaiseCountError(ByVal FNum As Integer)
        FileClose(FNum)
        Throw New System.IO.InvalidDataException("データ数が範囲外です。")
    End Sub

    Sub ReadFile(ByRef OFName As String)

        Dim GG() As String
        Dim FNum, j As Integer

        ' Only AQT002 holds the exclusions, so the other layouts use every point.
        Array.Clear(IntNoUse, 0, IntNoUse.Length)
        FNum = FreeFile()
        FileOpen(FNum, OFName, OpenMode.Input)
        Input(FNum, FileVer)
        ' Makes the version match ignore case; the Case Else branch then stores this upper-cased
        ' text as BorNoTxt.
        FileVer = StrConv(FileVer, vbUpperCase)
        Select Case FileVer
            Case "AQT002"
                Input(FNum, Chosamei)
                Input(FNum, BorNoTxt)
                Input(FNum, Dp1)
                Input(FNum, Dp2)
                Input(FNum, W0) '前データ
                Input(FNum, W1)
                Input(FNum, N1)
                Input(FNum, N2)
                Input(FNum, test)
                Input(FNum, NN99)
                Input(FNum, Keisan) '後データ
                Input(FNum, Qtxt)
                Input(FNum, K88)
                Input(FNum, KEX)
                Input(FNum, DumT)
                Input(FNum, DumT)
                Input(FNum, DumT)
                Input(FNum, DumT)

                Input(FNum, kiji)

                ' Turns the stored row count into the last index of qt1.
                N1 = N1 - 1 '2017.6.20
                ' The header globals have already been overwritten when this fires. A count of 21
                ' gives N1 = 20, which is accepted; a count of 0 gives -1, which is rejected.
                If N1 < 0 OrElse N1 > UBound(qt1) OrElse N2 < 0 OrElse N2 > UBound(wt2) Then CloseAndRaiseCountError(FNum)
                For j = 0 To N1
                    Input(FNum, qt1(j))
                    Input(FNum, qq1(j))
                Next

                For j = 1 To N2
                    Input(FNum, wt2(j))
                    Input(FNum, wwl2(j))
                    Input(FNum, IntNoUse(j))
                Next

            ' Same as AQT002 without the IntNoUse column.
            Case "AQT001"
                Input(FNum, Chosamei)
                Input(FNum, BorNoTxt)
                Input(FNum, Dp1)
                Input(FNum, Dp2)
                Input(FNum, W0) '前データ
                Input(FNum, W1)
                Input(FNum, N1)
                Input(FNum, N2)
                Input(FNum, test)
                Input(FNum, NN99)
                Input(FNum, Keisan) '後データ
                Input(FNum, Qtxt)
                Input(FNum, K88)
                Input(FNum, KEX)
                Input(FNum, DumT)
                Input(FNum, DumT)
                Input(FNum, DumT)
                Input(FNum, DumT)

                Input(FNum, kiji)

                N1 = N1 - 1
                If N1 < 0 OrElse N1 > UBound(qt1) OrElse N2 < 0 OrElse N2 > UBound(wt2) Then CloseAndRaiseCountError(FNum)
                For j = 0 To N1
                    Input(FNum, qt1(j))
                    Input(FNum, qq1(j))
                Next

                For j = 1 To N2
                    Input(FNum, wt2(j))
                    Input(FNum, wwl2(j))
                Next
            Case "AQTM01"

                ' Line-based layout: a number line, a label line, "Dp1 Dp2", a label line, "W0
                ' W1", a label line, then flow rows up to a line "WL" and level rows up to a line
                ' "E". Chosamei, kiji, NN99 and Keisan keep their old values.
                BorNoTxt = LineInput(FNum)
                DumT = LineInput(FNum) '下限、上限
                DumT = LineInput(FNum)
                ' Values must be split by exactly one space; a second space makes GG(1) empty, and
                ' Val reads that as 0.
                GG = Split(DumT, " ")
                Dp1 = CType(Val(GG(0)), Single)
                Dp2 = CType(Val(GG(1)), Single)

                DumT = LineInput(FNum) '現場水位
                DumT = LineInput(FNum)
                GG = Split(DumT, " ")
                W0 = CType(Val(GG(0)), Single)
                W1 = CType(Val(GG(1)), Single)

                DumT = LineInput(FNum) '水位データ

                j = 0
                Do
                    DumT = LineInput(FNum)

                    If StrConv(DumT, vbUpperCase) = "WL" Then
                        Exit Do
                    End If

                    ' The check runs before the increment, so at most 20 flow rows fit (indices 1
                    ' to 20); a file that ends before WL makes LineInput raise an end-of-file
                    ' error.
                    If j >= UBound(qt1) Then CloseAndRaiseCountError(FNum)
                    j = j + 1
                    GG = Split(DumT, " ")
                    qt1(j) = CType(Val(GG(0)), Single)
                    qq1(j) = CType(Val(GG(1)), Single)
                Loop
                N1 = j
                ' Row 0 is set as the origin because this layout lists only measured rows.
                qt1(0) = 0
                qq1(0) = 0

                j = 0
                Do
                    DumT = LineInput(FNum)

                    If StrConv(DumT, vbUpperCase) = "E" Then
                        Exit Do
                    End If

                    If j >= UBound(wt2) Then CloseAndRaiseCountError(FNum)
                    j = j + 1
                    GG = Split(DumT, " ")
                    wt2(j) = CType(Val(GG(0)), Single)
                    wwl2(j) = CType(Val(GG(1)), Single)
                Loop
                N2 = j

                ' test becomes 0 when the level at the first point is at or above the level at the
                ' last point, and 1 otherwise.
                If (wwl2(1) >= wwl2(N2)) Then
                    test = 0

                Else
                    test = 1

                End If

            Case Else
                ' Any other first field is read as a headerless layout in which that field is the
                ' number text.
                BorNoTxt = FileVer
                Input(FNum, Dp1)
                Input(FNum, Dp2)
                Input(FNum, W0) '前データ
                Input(FNum, W1)
                Input(FNum, N1)
                Input(FNum, N2)
                Input(FNum, test)
                Input(FNum, NN99)

                N1 = N1 - 1
                If N1 < 0 OrElse N1 > UBound(qt1) OrElse N2 < 0 OrElse N2 > UBound(wt2) Then CloseAndRaiseCountError(FNum)
                ' This layout stores no calculation method, so the default method is used.
                Keisan = DefKeisan

                For j = 0 To N1
                    Input(FNum, qt1(j))
                    Input(FNum, qq1(j))
                Next

                For j = 1 To N2
                    Input(FNum, wt2(j))
                    Input(FNum, wwl2(j))
                Next

                On Error GoTo 0
                ' The trailing comment and survey name are optional; if reading them fails,
                ' control jumps to L3, those globals keep their old values, and the file is still
                ' closed.
                On Error GoTo L3

                Input(FNum, kiji)
                Input(FNum, Chosamei)
L3:

        End Select

        FileClose(FNum)
        On Error GoTo 0

    End Sub

    Sub ClmRead()
        Dim Gdat() As String

        Dim strLine As String
        Dim ii As Integer
        Dim FNum As Short

        ' Only the first three characters after the last dot are tested, so "x.clm" and "x.CLMX"
        ' both count as CLM. A name with no dot is tested on its first three characters.
        Gdat = Split(TyujoName, ".")
        If (StrConv(Mid(Gdat(UBound(Gdat)), 1, 3), vbUpperCase) = "CLM") Then '新しいデータ形式(".CLM")

            FNum = FreeFile()
            FileOpen(FNum, TyujoName, OpenMode.Input)
            Array.Clear(SouDp, 0, SouDp.Length)
            Array.Clear(SouKb, 0, SouKb.Length)
            ii = 0
            Do Until EOF(FNum)
                Input(FNum, SouDp(ii))
                Input(FNum, SouKb(ii))
                ii = ii + 1
                ' Stops after 20 pairs (indices 0 to 19), and any further lines are ignored.
                If ii > 19 Then Exit Do
            Loop
            FileClose(FNum)

        Else ' 旧データ形式(CLM,GTJ,GCJX)

            FNum = FreeFile()
            FileOpen(FNum, TyujoName, OpenMode.Input)

            ' Unlike ReadFile, this version match is case-sensitive; an unknown version reads
            ' nothing and leaves SouDp and SouKb unchanged.
            FileVer = LineInput(FNum)
            Select Case FileVer
                Case "TPJ Ge201"
                    DumT = ""
                    DumN = 0
                    For ii = 2 To 21
                        strLine = LineInput(FNum)
                    Next

                    Array.Clear(SouDp, 0, SouDp.Length)
                    Array.Clear(SouKb, 0, SouKb.Length)

                    ii = 0
                    strLine = LineInput(FNum)

                    Gdat = Split(strLine, " ")
                    SouDp(0) = CType(Val(Gdat(0)), Single)
                    SouKb(0) = Gdat(1)

                    ' A "-1" line is followed by the next layer's line; a second "-1" in a row
                    ' ends the list, and other lines are skipped.
                    Do Until EOF(FNum)
                        strLine = LineInput(FNum)
                        If Mid(strLine, 1, 2) = "-1" Then
                            strLine = LineInput(FNum)

                            If Mid(strLine, 1, 2) = "-1" Then Exit Do

                            ii = ii + 1

                            Gdat = Split(strLine, " ")
                            SouDp(ii) = CType(Val(Gdat(0)), Single)
                            SouKb(ii) = Gdat(1)

                            ' Caps the list at 20 layers, matching the 20-entry arrays.
                            If (ii >= 19) Then Exit Do
                        End If

                    Loop

                Case "GTJ Ge201"

                    Array.Clear(SouDp, 0, SouDp.Length)
                    Array.Clear(SouKb, 0, SouKb.Length)

                    ii = 0

                    Do Until EOF(FNum)
                        strLine = LineInput(FNum)
                        ' Only lines starting with "2000" are layer records, with the depth in the
                        ' second field and the label in the third.
                        If Mid(strLine, 1, 4) = "2000" Then
                            Gdat = Split(strLine, " ")
                            SouDp(ii) = CType(Val(Gdat(1)), Single)
                            SouKb(ii) = Gdat(2)
                            ii = ii + 1
                            If ii >= 20 Then Exit Do
                        End If
                    Loop
            End Select
            FileClose(FNum)
        End If
    End Sub 'ClmRead

    Sub ClmSave()
        Dim n As Integer
        Dim FNum As Short

        FNum = FreeFile()
        FileOpen(FNum, TyujoName, OpenMode.Output)

        For n = 0 To 19
            ' Cleared slots hold Nothing, which VB compares as equal to "", so they are skipped
            ' and later entries move up on reload. The output is always the comma-delimited layout
            ' that ClmRead's CLM branch reads, whatever the file's extension.
            If (SouKb(n) <> "") Then WriteLine(FNum, SouDp(n), SouKb(n))
        Next

        FileClose(FNum)
    End Sub
End Module
