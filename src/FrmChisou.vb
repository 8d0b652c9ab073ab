' Edits a table of depths and stratum names and loads or saves it through the module-level arrays
' SouDp and SouKb. The name column's drop-down is filled from ItemTxt, which is read from
' GWCITEM.TXT in DefDirTxt (or set to defaults) on load and written back when the form closes.
' Each name typed into a cell or taken from an opened file is moved to the front of ItemTxt, so
' the most recently used names come first. Opening calls ClmRead and copies SouKb and SouDp into
' the grid. Saving first calls SetToMem to copy the grid into those arrays, then ClmSave, asking
' for a file name when none is set.
Imports System.Windows.Forms
Imports WindowsAppTest1.AqtModule1

Public Class FrmChisou

    ''' <summary>
    ''' Stratum names in most-recently-used order. Only entries 0 to 19 feed the drop-down and the
    ''' saved list.
    ''' </summary>
    Dim ItemTxt(20) As String
    ''' <summary>
    ''' Scratch copy of ItemTxt taken before a name is moved to the front, so the shift reads the
    ''' old order.
    ''' </summary>
    Dim KariItem(20) As String
    Dim IndexNum As Short
    Dim motoItem As String
    Dim ClmExt As String
    ''' <summary>
    ''' Set to 1 while the form loads or a file is opened, so CellValidating ignores the cells being
    ''' filled in then.
    ''' </summary>
    Dim LoadTmg As Short
    Dim ClmSel11 As Short
    ''' <summary>
    ''' Row the grid had when it last lost focus; BtnDel and BtnIns act on it, since clicking a
    ''' button takes focus from the grid.
    ''' </summary>
    Dim Grid4NowRow As Integer

    Private Sub FrmChisou_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim i As Integer
        Dim FrNum As Short

        ' Column 0 holds depths, so its cells are parsed as Single rather than kept as text.
        CustomDGVChisou4.Columns(0).ValueType = GetType(Single)

        If System.IO.File.Exists(DefDirTxt & "GWCITEM.TXT") Then

            FrNum = FreeFile()

            i = 0
            ' The entries were written with WriteLine by ItemWrite, so Input reads them back one
            ' quoted string at a time, in the saved order.
            FileOpen(FrNum, DefDirTxt & "GWCITEM.TXT", OpenMode.Input)
            Do Until EOF(FrNum)
                Input(FrNum, ItemTxt(i))
                i = i + 1
            Loop
            FileClose(FrNum)

        Else

            ' Default names used when no saved list exists.
            ItemTxt(0) = "粘性土"
            ItemTxt(1) = "砂質土"
            ItemTxt(2) = "礫混り土"
            ItemTxt(3) = "軟岩"
            ItemTxt(4) = "中硬岩"
            ItemTxt(5) = "硬岩"
            ItemTxt(6) = "移動層"
            ItemTxt(7) = "不動層"
            ItemTxt(8) = "移動岩塊"
            ItemTxt(9) = "基岩"
            For i = 10 To 20
                ItemTxt(i) = ""
            Next

        End If

        LoadTmg = 1

        ' The drop-down list is rebuilt from ItemTxt, skipping blank slots.
        Dim com As DataGridViewComboBoxColumn = DirectCast(CustomDGVChisou4.Columns(1), DataGridViewComboBoxColumn)
        com.Items.Clear()

        For i = 0 To 19
            If Not ItemTxt(i) = "" Then
                com.Items.Add(ItemTxt(i))
            End If
        Next i

        TxBChisoFile.Text = ""

        LoadTmg = 0
        ' Starting with HenkouFlg at 0 means closing asks nothing until the flag is set to 1.
        HenkouFlg = 0

        CustomDGVChisou4.Focus()

    End Sub


    Private Sub FrmChisou_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' HenkouMsgBox leaves its answer in ans, and the Select below acts on it.
        Call HenkouMsgBox()
        Select Case ans
            Case DialogResult.Yes
                If SVName = "" Then
                    WLFname = SVName
                Else
                    SaveFile(SVName)
                End If
                ' ans is tested again after the save step, so a Cancel held in ans at this point
                ' stops the close.
                If ans = DialogResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                End If
            Case DialogResult.OK, DialogResult.No

            ' Cancel stops the close, and the name list is then not written.
            Case Else
                e.Cancel = True
                Exit Sub
        End Select

        ' Reached only for Yes, No or OK, so the current name order is saved for the next load.
        Call ItemWrite()


    End Sub

    Private Sub HenkouMsgBox()


        If HenkouFlg = 1 Then

            Dim MsgTtl1 As String = "簡易揚水試験"
            Dim MsgTxt1 As String = "ファイル " & WLFname & " の内容が変更されています。" & vbCrLf & vbCrLf & "変更を保存しますか。"
            ans = MessageBox.Show(MsgTxt1, MsgTtl1, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)

        Else

            ' OK lets the form close with no prompt when nothing is marked as changed.
            ans = DialogResult.OK

        End If

    End Sub
    Private Sub TxbDept1_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ItemSort()


        Dim i As Integer
        Dim n As Integer
        Dim KariRec As String

        KariRec = ""
        n = -1

        If ItemTxt(0) = KariRec Then
            Exit Sub
        End If

        If KariRec = "" Then

        Else

            For i = 0 To 19
                KariItem(i) = ItemTxt(i)
            Next

            ItemTxt(0) = KariRec

            For i = 1 To 19

                If KariItem(i - 1) = ItemTxt(0) Then
                    n = 0
                End If

                If KariItem(i + n) = "" Then
                    Exit For
                End If
                ItemTxt(i) = KariItem(i + n)
            Next
        End If

    End Sub
    Private Sub ItemWrite()

        Dim i As Integer
        Dim FrNum As Short

        FrNum = FreeFile()
        FileOpen(FrNum, DefDirTxt & "GWCITEM.TXT", OpenMode.Output)

        ' Blank slots are skipped, so the file holds only real names in their current order.
        For i = 0 To 19
            If Not ItemTxt(i) = "" Then

                WriteLine(FrNum, ItemTxt(i))
            End If

        Next
        FileClose(FrNum)
    End Sub

    Private Sub CustomDGVChisou4_Leave(sender As Object, e As EventArgs) Handles CustomDGVChisou4.Leave

        With CustomDGVChisou4
            Grid4NowRow = .CurrentCell.RowIndex
        End With

    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles BtnDel.Click

        With CustomDGVChisou4
            ' Row 0 and the last row are never removed; with 5 rows, only rows 1 to 3 can be
            ' deleted.
            If Grid4NowRow = 0 Or Grid4NowRow = .Rows.Count - 1 Then
                Exit Sub
            Else
                .Rows.RemoveAt(Grid4NowRow)

            End If
        End With
        CustomDGVChisou4.Focus()

    End Sub

    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles BtnIns.Click

        With CustomDGVChisou4
            ' A blank row is inserted above the remembered row only while fewer than 20 rows
            ' exist, matching the 20 slots SetToMem fills.
            If .Rows.Count < 20 Then
                .Rows.Insert(Grid4NowRow, 1)

            End If
        End With
        CustomDGVChisou4.Focus()

    End Sub

    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles BtnClear.Click
        ClmdataClear()
    End Sub

    Private Sub ClmdataClear()

        Dim i As Integer
        ' Removes every row and refreshes the drop-down so it shows ItemTxt's current order.
        CustomDGVChisou4.Rows.Clear()
        Dim com As DataGridViewComboBoxColumn = DirectCast(CustomDGVChisou4.Columns(1), DataGridViewComboBoxColumn)
        com.Items.Clear()
        For i = 0 To 19
            If Not ItemTxt(i) = "" Then
                com.Items.Add(ItemTxt(i))
            End If
        Next i

    End Sub


    Private Sub CustomDGVChisou4_EditingControlShowing(sender As System.Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles CustomDGVChisou4.EditingControlShowing

        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then

            Dim dgv As DataGridView = DirectCast(sender, DataGridView)

            If dgv.CurrentCell.OwningColumn.Name = "C2FmName" Then
                Dim cmb As DataGridViewComboBoxEditingControl = DirectCast(e.Control, DataGridViewComboBoxEditingControl)
                ' DropDown style lets a name that is not in the list be typed; CellValidating then
                ' adds it to ItemTxt.
                cmb.DropDownStyle = ComboBoxStyle.DropDown
            End If

        End If

    End Sub
    Private Sub CustomDGVChisou4_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles CustomDGVChisou4.CellValidating

        If LoadTmg = 1 Then Exit Sub

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)


        Try

            If dgv.Columns(e.ColumnIndex).Name = "C2FmName" AndAlso
            TypeOf dgv.Columns(e.ColumnIndex) Is DataGridViewComboBoxColumn Then

                Dim col As DataGridViewComboBoxColumn =
                DirectCast(dgv.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
                Dim str As String = CStr(e.FormattedValue)

                ' Nothing is reordered when the text is empty or already first.
                If Not ItemTxt(0) = str And Not str = "" Then

                    Dim i, n As Integer

                    For i = 0 To 19
                        KariItem(i) = ItemTxt(i)
                    Next

                    ' Move-to-front: with list A,B,C,D and typed C, i=1 and i=2 copy A and B down;
                    ' at i=3 KariItem(2) equals C, so n becomes 0 and D stays in place, giving
                    ' C,A,B,D. A new name shifts every entry down one, and the old entry 19 is
                    ' dropped.
                    ItemTxt(0) = str
                    n = -1
                    For i = 1 To 19

                        If KariItem(i - 1) = ItemTxt(0) Then
                            n = 0
                        End If
                        ItemTxt(i) = KariItem(i + n)

                    Next

                    ' The rebuild adds typed names first. It runs once the edit has ended: under
                    ' Mono a change of Items while a typed name is being edited throws.
                    dgv.BeginInvoke(Sub()
                                        col.Items.Clear()

                                        For i = 0 To 19
                                            If Not ItemTxt(i) = "" Then
                                                col.Items.Add(ItemTxt(i))
                                            End If
                                        Next
                                    End Sub)

                End If

                ' The text is stored for every edit in this column, including empty text and names
                ' already first.
                dgv.Item(e.ColumnIndex, e.RowIndex).Value = str

            End If

        Catch ex As Exception
            ' Errors are only shown; the edit is not cancelled.
            MessageBox.Show("エラー:" & ex.Message)
        End Try

    End Sub

    Private Sub CustomDGVChisou4_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles CustomDGVChisou4.DataError

        If Not e.Exception Is Nothing Then
            ' Reports the column and row of a cell whose value the grid could not accept.
            MessageBox.Show(Me, String.Format("({0}, {1}) のセルでエラーが発生しました。" + vbCrLf + vbCrLf & "説明: {2}", e.ColumnIndex, e.RowIndex, e.Exception.Message), "エラーが発生しました", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub


    Private Sub BtnOpen_Click(sender As Object, e As EventArgs) Handles BtnOpen.Click

        Dim i, j As Integer
        Dim KariRec As String
        Dim n As Integer

        Dim ret As DialogResult

        CancelFlg = 0

        ' Keeps CellValidating from reordering names while rows are added below.
        LoadTmg = 1

        With OpenClmFileDlg1

            .Filter =
                      "地層区分ファイル (*.CLM)|*.CLM|" &
                      "柱状BASEファイル (*.BOR)|*.BOR|" &
                      "岩盤柱状BASEファイル (*.GAN)|*.GAN|" &
                      "すべてのファイル (*.*)|*.*"

            .FilterIndex = 1

            .FileName = TyujoName

            ret = .ShowDialog()

            If ret = DialogResult.OK Then

                TyujoName = .FileName

                ClmName = TyujoName
                ClmRead()

                ' Each non-blank SouKb name is moved to the front in turn, so the last one ends up
                ' first. From the defaults, reading 粘性土 then 砂質土 gives 砂質土, 粘性土, 礫混り土 and so on.
                For i = 0 To 19
                    If Not SouKb(i) = "" Then

                        KariRec = SouKb(i)

                        For j = 0 To 19
                            KariItem(j) = ItemTxt(j)
                        Next

                        ItemTxt(0) = KariRec
                        n = -1
                        For j = 1 To 19

                            If KariItem(j - 1) = ItemTxt(0) Then
                                n = 0
                            End If
                            ItemTxt(j) = KariItem(j + n)
                        Next j
                    End If
                Next i

                Call ClmdataClear()

                For i = 0 To 19
                    If Not SouKb(i) = "" Then
                        CustomDGVChisou4.Rows.Add()
                        ' Rows(i) is the row just added only while the non-blank SouKb entries run
                        ' without gaps from index 0, which is how SetToMem stores them.
                        CustomDGVChisou4.Rows(i).Cells(0).Value = SouDp(i)
                        CustomDGVChisou4.Rows(i).Cells(1).Value = SouKb(i)
                    End If
                Next i

                TxBChisoFile.Text = TyujoName

                CustomDGVChisou4.Focus()

            Else
                ' CancelFlg is set to 1 when the dialog is closed without choosing a file.
                CancelFlg = 1
            End If

        End With

        LoadTmg = 0

    End Sub


    Private Sub BtnSaveAs_Click(sender As Object, e As EventArgs) Handles BtnSaveAs.Click

        ' Both save paths first copy the grid into SouDp and SouKb, so the save sees the current
        ' cells.
        SetToMem()
        NewClmSave()


    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click

        SetToMem()
        ' Without a current file name, the Save As dialog is used instead.
        If TyujoName = "" Then
            NewClmSave()
        Else
            ClmSave()

        End If

    End Sub

    Private Sub SetToMem()

        Dim i As Integer
        Dim n As Integer = 0

        ' Rows with no name, such as blank rows, are skipped and the rest are packed from index 0.
        ' Rows (1.5,A), (2.0,blank), (3.2,B) give SouDp 1.5,3.2 and SouKb A,B.
        For i = 0 To CustomDGVChisou4.Rows.Count - 1
            If CustomDGVChisou4.Rows(i).Cells(1).Value <> "" Then
                SouDp(n) = CustomDGVChisou4.Rows(i).Cells(0).Value
                SouKb(n) = CustomDGVChisou4.Rows(i).Cells(1).Value
                Debug.Print(SouDp(n).ToString("0.00") & "  " & SouKb(n))
                n = n + 1
            End If
        Next

        ' Unused slots are cleared so that no name from an earlier table stays behind.
        For i = n To 19
            SouDp(i) = 0
            SouKb(i) = ""
        Next i

    End Sub

    Private Sub NewClmSave()

        Dim ret As DialogResult

        With SaveClmFileDlg1
            .FileName = TyujoName

            .Filter =
                      "地層区分ファイル (*.CLM)|*.CLM|" &
                      "すべてのファイル (*.*)|*.*"

            .FilterIndex = 1

            ret = .ShowDialog()

            If ret = DialogResult.OK Then

                TyujoName = .FileName

                ' The last piece after splitting on dots is the extension. With no dot, it is the
                ' whole name, and ChangeExtension then adds .CLM.
                Pieces = TyujoName.Split(".")
                ClmExt = Pieces(UBound(Pieces))

                ' Any other extension is replaced, for example bore1.txt becomes bore1.CLM.
                If Not ClmExt.ToUpper = "CLM" Then
                    TyujoName = IO.Path.ChangeExtension(TyujoName, ".CLM")
                End If
                ClmSave()

                TxBChisoFile.Text = TyujoName

            End If

        End With

    End Sub

    Private Sub BtnQuit_Click(sender As Object, e As EventArgs) Handles BtnQuit.Click

        Me.Close()

    End Sub

    Private Sub CustomDGVChisou4_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles CustomDGVChisou4.CellEnter

        Select Case e.ColumnIndex
            Case 0
                ' The depth column takes plain numbers, so the IME is off; the name column turns
                ' it on for Japanese input.
                CustomDGVChisou4.ImeMode = ImeMode.Off
            Case 1
                CustomDGVChisou4.ImeMode = ImeMode.On
        End Select
        Exit Sub

    End Sub

End Class
