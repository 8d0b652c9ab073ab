Public Class CustomDataGridView
    Inherits System.Windows.Forms.DataGridView

    ''' <summary>
    ''' On entry with no current cell, the first cell becomes current, as the grid does on Windows;
    ''' the forms' Leave handlers read CurrentCell.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        If Me.CurrentCell Is Nothing AndAlso Me.Rows.Count > 0 Then Me.CurrentCell = Me.Rows(0).Cells(0)
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Enter while a cell is being edited acts as Tab and moves to the next cell.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal _
    keyData As System.Windows.Forms.Keys) As Boolean
        If (keyData And Keys.KeyCode) = Keys.Enter Then
            Return Me.ProcessTabKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Enter outside edit mode; both overrides are needed.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey( _
    ByVal e As System.Windows.Forms.KeyEventArgs) As _
    Boolean
        If e.KeyCode = Keys.Enter Then
            Return Me.ProcessTabKey(e.KeyCode)
        Else
            Return MyBase.ProcessDataGridViewKey(e)
        End If
    End Function

End Class
