''' <summary>
''' Each test writes small files into its own folder, runs the shared module's readers, calculators
''' and savers, and checks the module-level fields they leave behind. Those fields persist across
''' tests, so each test first sets every one it relies on. Reading goes ReadFile, then CalcOnly for
''' times, drawdowns and Q, then tousuikeisu for the fit and k; SaveFile followed by ReadFile must
''' return the same test. ClmRead and ClmSave work on the file named in TyujoName.
''' </summary>
Public Class AqtModuleTests

    Private ReadOnly Dir As String = NewFolder()

    <Fact>
    Sub ReadFile_AQT002_ReadsHeaderFlowsAndLevelsWithExclusions()
        ' Per the asserts, the count line "2,3,0,4" gives N1 + 1 flow rows (row 0 included, so N1
        ' = 1), N2 = 3 level rows, Keisan = 0 and NN99 = 4. The next line starts with test,
        ' followed by Qtxt, K88 and KEX. A level row's third value sets IntNoUse.
        ReadFile(WriteFile(Dir, "A.AQT",
            """aqt002"",""調査A""", """B-1"",10,12,5,4.5", "2,3,0,4", "0,""20.00"",""3.06"",""-3""",
            """re"",""se"",""r"",""ve""", """記事A""", "0,0", "105,2100", "7,6.2,0", "15,5.9,1", "105,5.3,0"))

        Assert.Equal("AQT002", FileVer)
        Assert.Equal("調査A", Chosamei)
        Assert.Equal("B-1", BorNoTxt)
        Assert.Equal({10.0F, 12.0F, 5.0F, 4.5F}, {Dp1, Dp2, W0, W1})
        Assert.Equal({1, 3}, {N1, N2})
        Assert.Equal({0, 0, 4}, {test, Keisan, NN99})
        Assert.Equal({"20.00", "3.06", "-3", "記事A"}, {Qtxt, K88, KEX, kiji})
        Assert.Equal({105.0F, 2100.0F}, {qt1(1), qq1(1)})
        Assert.Equal({105.0F, 5.3F}, {wt2(3), wwl2(3)})
        Assert.Equal({0S, 1S, 0S}, {IntNoUse(1), IntNoUse(2), IntNoUse(3)})
    End Sub

    <Fact>
    Sub ReadFile_AQT001_HasNoExclusionColumn()
        ' An exclusion of an earlier AQT002 file does not carry over.
        IntNoUse(1) = 1
        ' AQT001 level rows have two values, and IntNoUse(1), preset to 1 above, is read back as
        ' 0.
        ReadFile(WriteFile(Dir, "B.AQT",
            """AQT001"",""調査B""", """B-2"",1,2,3,4", "2,2,1,4", "1,""1.00"",""2.00"",""-4""",
            """re"",""se"",""r"",""ve""", """""", "0,0", "10,10", "5,3.5", "20,3.1"))

        Assert.Equal("B-2", BorNoTxt)
        Assert.Equal({1, 2}, {N1, N2})
        Assert.Equal({1, 1}, {test, Keisan})
        Assert.Equal({5.0F, 3.5F, 20.0F, 3.1F}, {wt2(1), wwl2(1), wt2(2), wwl2(2)})
        Assert.Equal(0S, IntNoUse(1))
    End Sub

    <Fact>
    Sub ReadFile_AQTM01_SkipsLabelsStopsAtMarkersAndSetsTestFromLevels()
        test = 0
        qt1(0) = 9
        ' The reader skips the text label lines and takes flow rows up to the "wl" line and level
        ' rows up to "E". Row 0 still reads 0 although qt1(0) was preset to 9.
        ReadFile(WriteFile(Dir, "M.AQT",
            "AQTM01", "B-3", "下限 上限", "10.5 12.5", "現場水位 平衡水位", "5.2 4.8", "水位データ",
            "5 150", "10 300", "wl", "1 5.0", "5 5.5", "20 5.9", "E"))

        Assert.Equal("B-3", BorNoTxt)
        Assert.Equal({10.5F, 12.5F, 5.2F, 4.8F}, {Dp1, Dp2, W0, W1})
        Assert.Equal({2, 3}, {N1, N2})
        Assert.Equal({0.0F, 0.0F, 10.0F, 300.0F}, {qt1(0), qq1(0), qt1(2), qq1(2)})
        Assert.Equal({20.0F, 5.9F}, {wt2(3), wwl2(3)})
        ' The level falls from 5.0 to 5.9 m below ground, so this is an injection test.
        Assert.Equal(1S, test)
    End Sub

    <Fact>
    Sub ReadFile_Headerless_TakesKeisanFromDefaultAndOptionalTrailer()
        DefKeisan = 1
        Keisan = 0
        ' The single header line holds name, depths, levels, N1 + 1, N2, and two more values. The
        ' name is upper-cased, Keisan comes from DefKeisan, and the trailing line gives kiji then
        ' Chosamei.
        ReadFile(WriteFile(Dir, "H1.AQT", """b-4"",1,3,2,1.5,2,2,0,4", "0,0", "10,100", "3,2.5", "10,2",
                           """記事H"",""調査H"""))
        Assert.Equal("B-4", BorNoTxt)
        Assert.Equal(1S, Keisan)
        Assert.Equal({1, 2}, {N1, N2})
        Assert.Equal({10.0F, 2.0F}, {wt2(2), wwl2(2)})
        Assert.Equal({"記事H", "調査H"}, {kiji, Chosamei})

        ' No trailing line is written here, so the reader has to stop cleanly after the last level
        ' row.
        Dim name As String = WriteFile(Dir, "H2.AQT", """B-5"",1,3,2,1.5,2,1,0,4", "0,0", "10,100", "3,2.5")
        ReadFile(name)
        Assert.Equal("B-5", BorNoTxt)
        Assert.Equal(2.5F, wwl2(1))
        AssertClosed(name)
    End Sub

    <Fact>
    Sub ReadFile_CountOutOfRange_ThrowsAndClosesTheFile()
        ' A level count of 101 is rejected with this message.
        Dim name As String = WriteFile(Dir, "C.AQT", """AQT002"",""x""", """B"",1,2,3,4", "2,101,0,4",
                                       "0,"""","""",""""", """re"",""se"",""r"",""ve""", """""")
        Dim ex = Assert.Throws(Of InvalidDataException)(Sub() ReadFile(name))
        Assert.Equal("データ数が範囲外です。", ex.Message)
        AssertClosed(name)

        ' In the headerless layout, a first count of 0 (N1 = -1) is rejected as well.
        name = WriteFile(Dir, "C2.AQT", """b"",1,2,3,4,0,1,0,4")
        Assert.Throws(Of InvalidDataException)(Sub() ReadFile(name))
        AssertClosed(name)
    End Sub

    ''' <summary>
    ''' A file the program left open cannot be opened unshared.
    ''' </summary>
    Private Sub AssertClosed(name As String)
        ' FileShare.None throws an IOException while any handle to the file is still open.
        File.Open(name, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()
    End Sub

    ''' <summary>
    ''' Pumping 2100 l over 105 min, interval 10 to 12 m, W0 5 m; recovery levels at t' = 7, 15, 35
    ''' and 105 min give t/t' = 16, 8, 4, 2 and drawdowns 1.2, 0.9, 0.6, 0.3 m.
    ''' Q = 2100 / 105 = 20.00 l/min = 2100 * 1000 / (105 * 60) = 333.33 cm3/s.
    ''' SR*100 = 30, 60, 90, 120 cm at log10(t/t') = 0.301, 0.602, 0.903, 1.204, so the slope is
    ''' 30 / 0.30103 = 99.658 cm per log cycle.
    ''' k = 2.3 * 333.33 / (4 * 3.14159 * 200 * 99.658) = 766.67 / 250467 = 3.06E-3 cm/sec.
    ''' </summary>
    Private Sub SetHandMadeTest()
        Keisan = 0
        NN99 = 4
        flgKUnit = 0
        valKUnit(0) = 1
        Dp1 = 10
        Dp2 = 12
        W0 = 5
        W1 = 4.5
        N1 = 1
        ' Row 0 is the start of pumping, at zero time and zero volume.
        qt1(0) = 0
        qq1(0) = 0
        qt1(1) = 105
        qq1(1) = 2100
        N2 = 4
        Dim t() As Single = {7, 15, 35, 105}
        Dim wl() As Single = {6.2, 5.9, 5.6, 5.3}
        For j = 1 To 4
            wt2(j) = t(j - 1)
            wwl2(j) = wl(j - 1)
            IntNoUse(j) = 0
        Next
    End Sub

    <Fact>
    Sub CalcOnlyAndTousuikeisu_GiveTheCoefficientOfTheFormula()
        SetHandMadeTest()
        CalcOnly()
        tousuikeisu()

        ' t/t' for the first row is (105 + 7) / 7 = 16, and the drawdown is 6.2 - 5 = 1.2 m.
        Assert.Equal(16.0F, T3(1), 3)
        Assert.Equal(1.2F, SR(1), 3)
        Assert.Equal("20.00", Qtxt)
        ' The slope is compared by magnitude, so its sign does not decide the outcome.
        Assert.Equal(99.658F, Math.Abs(BMAX1), 2)
        Assert.Equal({"3.06", "-3"}, {K88, KEX})

        ' An excluded point off the line leaves the fit; counted, it would steepen the second window.
        N2 = 5
        ' t/t' = (105 + 210) / 210 = 1.5 with zero drawdown. The fitted line gives about 99.658 *
        ' log10(1.5) = 17.5 cm there.
        wt2(5) = 210
        wwl2(5) = 5
        IntNoUse(5) = 1
        CalcOnly()
        tousuikeisu()
        Assert.Equal({"3.06", "-3"}, {K88, KEX})
        IntNoUse(5) = 0
        CalcOnly()
        tousuikeisu()
        Assert.NotEqual("3.06", K88)

        ' Fewer used points than the window fit no line, so the calculation fails and says so.
        IntNoUse(1) = 1
        ' Only points 3 and 4 stay in use, two against a window of NN99 = 4.
        IntNoUse(2) = 1
        N2 = 4
        Dim messages As Integer = 0
        ' The message box is modal, so a timer closes it while it is showing and counts how many
        ' appeared.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub() messages += CloseMessageBoxes()
        CalcOnly()
        tousuikeisu()
        t.Dispose()
        Assert.Equal({999.0F, 999.0F, 1.0F}, {NN99, CSng(TousuiErr), CSng(messages)})
    End Sub

    <Fact>
    Sub SaveFile_ThenReadFile_GivesTheSameTest()
        SetHandMadeTest()
        ' Three used points, so a window of three.
        NN99 = 3
        IntNoUse(2) = 1
        Chosamei = "調査S"
        BorNoTxt = "B-6"
        kiji = "記事S"
        test = 1
        CalcOnly()
        tousuikeisu()
        Dim name As String = Dir & "S.AQT"
        ' SaveFile writes the AQT002 layout, whatever the version read before.
        SaveFile(name)
        Dim saved() As String = {Qtxt, K88, KEX}

        ' The fields are emptied so that the asserts can only pass on values read back from the
        ' file.
        Chosamei = "" : BorNoTxt = "" : kiji = "" : Qtxt = "" : K88 = "" : KEX = ""
        Dp1 = 0 : W0 = 0 : N1 = 0 : N2 = 0 : test = 0
        Array.Clear(wwl2, 0, wwl2.Length)
        Array.Clear(IntNoUse, 0, IntNoUse.Length)
        ReadFile(name)

        Assert.Equal("AQT002", FileVer)
        Assert.Equal({"調査S", "B-6", "記事S"}, {Chosamei, BorNoTxt, kiji})
        Assert.Equal(saved, {Qtxt, K88, KEX})
        Assert.Equal({10.0F, 12.0F, 5.0F, 4.5F}, {Dp1, Dp2, W0, W1})
        Assert.Equal({1, 4, 1}, {N1, N2, CInt(test)})
        Assert.Equal({105.0F, 2100.0F}, {qt1(1), qq1(1)})
        Assert.Equal({6.2F, 5.9F, 5.6F, 5.3F}, {wwl2(1), wwl2(2), wwl2(3), wwl2(4)})
        ' The exclusion of point 2 goes through the file's third column.
        Assert.Equal({0S, 1S, 0S, 0S}, {IntNoUse(1), IntNoUse(2), IntNoUse(3), IntNoUse(4)})
    End Sub

    <Fact>
    Sub ClmRead_ReadsTheThreeLayouts()
        ' The CLM layout has one "depth,name" pair per line.
        TyujoName = WriteFile(Dir, "S.CLM", "2.5,""粘性土""", "6,""砂質土""")
        ClmRead()
        Assert.Equal({2.5F, 6.0F, 0.0F}, {SouDp(0), SouDp(1), SouDp(2)})
        Assert.Equal({"粘性土", "砂質土", Nothing}, {SouKb(0), SouKb(1), SouKb(2)})

        Dim tpj As New List(Of String) From {"TPJ Ge201"}
        For i = 2 To 21
            tpj.Add("header " & i)
        Next
        ' After the 21 header lines, each "depth name" line starts a layer and a "-1" closes it.
        ' "9 基岩" comes after the run of "-1" lines and is not read.
        tpj.AddRange({"1.5 表土", "x", "-1", "4 礫", "y", "-1", "-1", "-1", "9 基岩"})
        TyujoName = WriteFile(Dir, "T.BOR", tpj.ToArray())
        ClmRead()
        Assert.Equal({1.5F, 4.0F, 0.0F}, {SouDp(0), SouDp(1), SouDp(2)})
        Assert.Equal({"表土", "礫", Nothing}, {SouKb(0), SouKb(1), SouKb(2)})

        ' Only lines coded 2000 are layers, given as depth and name; lines coded 1000 and 2001 are
        ' skipped.
        TyujoName = WriteFile(Dir, "G.GAN", "GTJ Ge201", "1000 x y", "2000 3.2 軟岩", "2001 9 z", "2000 7 硬岩")
        ClmRead()
        Assert.Equal({3.2F, 7.0F, 0.0F}, {SouDp(0), SouDp(1), SouDp(2)})
        Assert.Equal({"軟岩", "硬岩", Nothing}, {SouKb(0), SouKb(1), SouKb(2)})
    End Sub

    <Fact>
    Sub ClmSave_ThenClmRead_GivesTheLayersBack()
        Array.Clear(SouDp, 0, SouDp.Length)
        Array.Clear(SouKb, 0, SouKb.Length)
        SouDp(0) = 1.2 : SouKb(0) = "表土"
        ' Slot 1 is left empty. It comes back shifted, with layer 5.5 in slot 1, so empty slots
        ' are not kept.
        SouDp(2) = 5.5 : SouKb(2) = "砂礫"
        TyujoName = Dir & "R.CLM"
        ClmSave()
        SouKb(0) = "x"
        ClmRead()
        Assert.Equal({1.2F, 5.5F, 0.0F}, {SouDp(0), SouDp(1), SouDp(2)})
        ' SouKb(2) held "砂礫" before the read and is Nothing afterwards, so ClmRead clears the
        ' slots past those it reads.
        Assert.Equal({"表土", "砂礫", Nothing}, {SouKb(0), SouKb(1), SouKb(2)})
    End Sub
End Class
