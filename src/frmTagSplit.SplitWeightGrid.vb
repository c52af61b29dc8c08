' Totals the split-weight grid against the lot's pieces and gross weight. Each row's net is its
' gross minus its less weight, the rows are summed into the plus totals, and the balance is the
' lot minus the plus. An Enter key in the grid or its cell editor, or any move to another cell,
' reruns the calculation.
Imports C1.Win.C1FlexGrid

Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Columns as used here are 1 pieces, 2 gross, 3 less and 4 net; the loop starts at row 1, so
    ''' row 0 is never totalled.
    ''' </summary>
    Private Sub CalcSplit()
        With MsfSplitWeight
            TxtPlusPcs.Text = "" : TxtPlusWt.Text = ""
            TxtLotPcs.Text = TxtPcs.Text : TxtLotWt.Text = TxtGrsWt.Text
            SplitNetWt = 0 : SplitLessWt = 0
            For i As Integer = 1 To .Rows.Count - 1
                ' Net is rewritten only when gross is nonzero: for example, gross 5.250 and less
                ' 0.250 gives 4.750. A row with a blank gross keeps its old net but still adds it
                ' to SplitNetWt.
                If Val(.Item(i, 2) & "") <> 0 Then .Item(i, 4) = Format(Val(.Item(i, 2) & "") - Val(.Item(i, 3) & ""), "0.000")
                TxtPlusPcs.Text = Val(TxtPlusPcs.Text) + Val(.Item(i, 1) & "")
                TxtPlusWt.Text = Format(Val(TxtPlusWt.Text) + Val(.Item(i, 2) & ""), "0.000")
                SplitLessWt = Format(Val(SplitLessWt) + Val(.Item(i, 3) & ""), "0.000")
                SplitNetWt = Format(Val(SplitNetWt) + Val(.Item(i, 4) & ""), "0.000")
            Next
            ' The balance can go negative when the split rows exceed the lot: for example, 10
            ' pieces minus 12 gives -2.
            TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
            TxtBalWt.Text = Format(Val(TxtLotWt.Text) - Val(TxtPlusWt.Text), "0.000")
            ' Only positive values are re-normalised, so zero or negative results keep the text
            ' produced above.
            If Val(TxtLotPcs.Text) > 0 Then TxtLotPcs.Text = Val(TxtLotPcs.Text)
            If Val(TxtLotWt.Text) > 0 Then TxtLotWt.Text = Format(Val(TxtLotWt.Text), "0.000")
            If Val(TxtPlusPcs.Text) > 0 Then TxtPlusPcs.Text = Val(TxtPlusPcs.Text)
            If Val(TxtPlusWt.Text) > 0 Then TxtPlusWt.Text = Format(Val(TxtPlusWt.Text), "0.000")
            If Val(TxtBalPcs.Text) > 0 Then TxtBalPcs.Text = Val(TxtBalPcs.Text)
            If Val(TxtBalWt.Text) > 0 Then TxtBalWt.Text = Format(Val(TxtBalWt.Text), "0.000")
        End With
    End Sub
    Private Sub MsfSplitWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSplitWeight.Enter

    End Sub

    Private Sub MsfSplitWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSplitWeight.KeyDown
        If e.KeyCode = Keys.Enter Then Call CalcSplit()
    End Sub

    Private Sub MsfSplitWeight_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSplitWeight.KeyDownEdit
        If e.KeyCode = Keys.Enter Then Call CalcSplit()
    End Sub

    Private Sub MsfSplitWeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfSplitWeight.KeyPress
        If e.KeyChar = Chr(13) Then Call CalcSplit()
    End Sub

    Private Sub MsfSplitWeight_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSplitWeight.KeyPressEdit
        If e.KeyChar = Chr(13) Then Call CalcSplit()
    End Sub

    Private Sub MsfSplitWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSplitWeight.Leave

    End Sub

    Private Sub MsfSplitWeight_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSplitWeight.RowColChange
        With MsfSplitWeight
            ' Row is -1 when no row is current, so this guard avoids indexing a missing row.
            If .Row >= 0 Then
                If Val(.Item(.Row, 2) & "") <> 0 Then .Item(.Row, 4) = Format(Val(.Item(.Row, 2) & "") - Val(.Item(.Row, 3) & ""), "0.000")
            End If
        End With
        Call CalcSplit()
    End Sub

End Class
