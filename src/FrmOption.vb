''' <summary>
''' Lets the user edit shared drawing settings held outside this form: a unit flag, four line widths
''' and three line colors. Load copies those values into the controls, OK copies them back and
''' closes, and Cancel closes without writing anything. Enter moves focus in a fixed loop: width 1,
''' 2, 3, colors 1 to 3, width 4, then back to width 1. Each width box is reformatted to two
''' decimals when it loses focus.
''' </summary>
Public Class FrmOption
    ''' <summary>
    ''' Color labels for indexes 0 to 15, each starting with its own index so the index can be read
    ''' back from the combo text.
    ''' </summary>
    Dim ColorTxt(15) As String

    Dim Nvalue As Single '数値制限チェック用
    Private Sub FrmOption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Filled in pairs of a base color and its bright variant eight apart, which still leaves
        ' every slot from 0 to 15 set.
        ColorTxt(0) = "0 黒"
        ColorTxt(8) = "8 灰色"
        ColorTxt(1) = "1 青"
        ColorTxt(9) = "9 明るい青"
        ColorTxt(2) = "2 緑"
        ColorTxt(10) = "10 明るい緑"
        ColorTxt(3) = "3 シアン"
        ColorTxt(11) = "11 明るいシアン"
        ColorTxt(4) = "4 赤"
        ColorTxt(12) = "12 明るい赤"
        ColorTxt(5) = "5 マゼンタ"
        ColorTxt(13) = "13 明るいマゼンタ"
        ColorTxt(6) = "6 黄"
        ColorTxt(14) = "14 明るい黄"
        ColorTxt(7) = "7 白"
        ColorTxt(15) = "15 明るい白"
        ' All three combos get the same 16 labels, so a color index means the same thing in each.
        CmbLineCol1.Items.Clear()
        CmbLineCol1.Items.AddRange(ColorTxt)
        CmbLineCol2.Items.Clear()
        CmbLineCol2.Items.AddRange(ColorTxt)
        CmbLineCol3.Items.Clear()
        CmbLineCol3.Items.AddRange(ColorTxt)

        If flgKUnit = 1 Then
            BtnKunit1.Checked = True
        Else
            BtnKunit0.Checked = True
        End If

        ' Widths are shown with two decimals, so a stored 0.5 appears as "0.50".
        TxBLineWid1.Text = PLWid2(1).ToString("0.00")
        TxBLineWid2.Text = PLWid2(2).ToString("0.00")
        TxBLineWid3.Text = PLWid2(3).ToString("0.00")
        TxBLineWid4.Text = PLWid2(4).ToString("0.00")

        ' Each stored color must be 0 to 15 to index ColorTxt; a value of 9 selects the label at
        ' index 9.
        CmbLineCol1.Text = ColorTxt(GCol(1))
        CmbLineCol2.Text = ColorTxt(GCol(2))
        CmbLineCol3.Text = ColorTxt(GCol(3))

        ' Focus starts on Cancel, so pressing Enter at once closes the form without saving.
        CmdBtnCancel.Focus()
    End Sub

    ''' <summary>
    ''' Writes every control back, replacing the unit flag, all four widths and all three colors
    ''' together.
    ''' </summary>
    Private Sub CmdBtnOK_Click(sender As Object, e As EventArgs) Handles CmdBtnOK.Click
        If BtnKunit1.Checked Then
            flgKUnit = 1
        Else
            flgKUnit = 0
        End If

        ' Val reads an empty box as 0; a Leave handler has already reformatted a non-empty box.
        PLWid2(1) = Val(TxBLineWid1.Text)
        PLWid2(2) = Val(TxBLineWid2.Text)
        PLWid2(3) = Val(TxBLineWid3.Text)
        PLWid2(4) = Val(TxBLineWid4.Text)

        ' The first two characters of the label carry the index: "12 明るい赤" gives "12", and "5
        ' マゼンタ" gives "5" followed by a space.
        GCol(1) = CmbLineCol1.Text.Substring(0, 2)
        GCol(2) = CmbLineCol2.Text.Substring(0, 2)
        GCol(3) = CmbLineCol3.Text.Substring(0, 2)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Only OK writes the shared settings, so closing here leaves them as they were.
    ''' </summary>
    Private Sub CmdBtnCancel_Click(sender As Object, e As EventArgs) Handles CmdBtnCancel.Click
        Me.Close()
    End Sub

    Private Sub TxBLineWid1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxBLineWid1.KeyPress
        ' Enter is marked handled so the box does not receive it, and focus moves to the next
        ' field in the loop.
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            TxBLineWid2.Focus()
        End If
    End Sub

    Private Sub TxBLineWid1_Leave(sender As Object, e As EventArgs) Handles TxBLineWid1.Leave
        ' An empty box is left as is; otherwise "0.3" becomes "0.30", and text without a leading
        ' number "0.00".
        If TxBLineWid1.Text = "" Then Exit Sub
        Nvalue = Val(TxBLineWid1.Text)
        TxBLineWid1.Text = Format(Nvalue, "0.00")
    End Sub
    Private Sub TxBLineWid2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxBLineWid2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            TxBLineWid3.Focus()
        End If
    End Sub

    Private Sub TxBLineWid2_Leave(sender As Object, e As EventArgs) Handles TxBLineWid2.Leave
        If TxBLineWid2.Text = "" Then Exit Sub
        Nvalue = Val(TxBLineWid2.Text)
        TxBLineWid2.Text = Format(Nvalue, "0.00")
    End Sub

    Private Sub TxBLineWid3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxBLineWid3.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            ' After width 3 the loop goes through the color combos, so width 4 is reached only
            ' after color 3.
            CmbLineCol1.Focus()
        End If
    End Sub

    Private Sub TxBLineWid3_Leave(sender As Object, e As EventArgs) Handles TxBLineWid3.Leave
        If TxBLineWid3.Text = "" Then Exit Sub
        Nvalue = Val(TxBLineWid3.Text)
        TxBLineWid3.Text = Format(Nvalue, "0.00")
    End Sub

    Private Sub TxBLineWid4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxBLineWid4.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            ' Width 4 closes the Enter loop by returning to width 1.
            TxBLineWid1.Focus()
        End If
    End Sub

    Private Sub TxBLineWid4_Leave(sender As Object, e As EventArgs) Handles TxBLineWid4.Leave
        ' Nvalue is reused by all four Leave handlers and keeps only the last value read.
        If TxBLineWid4.Text = "" Then Exit Sub
        Nvalue = Val(TxBLineWid4.Text)
        TxBLineWid4.Text = Format(Nvalue, "0.00")
    End Sub

    Private Sub CmbLineCol1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbLineCol1.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            CmbLineCol2.Focus()
        End If
    End Sub

    Private Sub CmbLineCol2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbLineCol2.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            CmbLineCol3.Focus()
        End If
    End Sub

    Private Sub CmbLineCol3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbLineCol3.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
            e.Handled = True
            TxBLineWid4.Focus()
        End If
    End Sub
End Class
