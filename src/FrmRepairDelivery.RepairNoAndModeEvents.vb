' Gives the delivery form's repair-number box and its mode options their behaviour. Pressing Enter
' in the repair-number box, or double-clicking it, targets the last row of MsfSA, loads that
' repair's products into MsfSaProduct through FillProduct, and moves focus to that product grid.
' BackColorSk is called with 1 when the box gains focus and 0 when it loses it. Clicking
' RadioModify reloads through FillView, and each cell move in MsfSA reruns Calc.
Imports BL

Partial Public Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

#Region "Control"
    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The Enter key here and the double-click handler below run the same steps, so a change to one
    ''' should be made in both.
    ''' </summary>
    Private Sub TxtRepairNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' When the grid has only its header row, one row is added so that Count - 1 is a data
            ' row: Count 1 becomes 2, and Row becomes 1.
            If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count += 1
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillProduct(TxtRepairNo.Text)
            ' Row 1 is chosen only when FillProduct left at least one data row; otherwise the
            ' current row is kept.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()

        End If
    End Sub
    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRepairNo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtRepairNo.MouseDoubleClick
        If MsfSA.Rows.Count <= 1 Then MsfSA.Rows.Count += 1
        MsfSA.Row = MsfSA.Rows.Count - 1
        MsfSA.Col = 1
        FillProduct(TxtRepairNo.Text)
        If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
        MsfSaProduct.Col = 2
        MsfSaProduct.Focus()
    End Sub

    Private Sub TxtRepairNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.TextChanged
    End Sub

    Private Sub RadioModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        FillView()
    End Sub

    ''' <summary>
    ''' Setting Row and Col in the repair-number handlers also fires this, so Calc runs before
    ''' FillProduct.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Calc()
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub
#End Region

End Class
