' Event handlers for the repair-number box and related controls. Pressing Enter in TxtRepairNo, or
' double-clicking it, puts MsfSA on its last row at column 1, loads products for the typed number
' through FillProduct, then hands focus to MsfSaProduct at column 2. Moving within MsfSA reruns
' Calc, and clicking RadioModify reruns FillView.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

    End Sub

    Private Sub TxtRepairNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Enter

        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRepairNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRepairNo.KeyDown
        If e.KeyCode = Keys.Enter Then

            ' A grid with one row or fewer gets one more, so the row set next is valid: 1 row
            ' becomes 2 and row 1 is selected.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If

            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillProduct(TxtRepairNo.Text)

            ' Row 1 is chosen only when the product grid has more than one row; otherwise its
            ' current row stays.
            If MsfSaProduct.Rows.Count > 1 Then
                MsfSaProduct.Row = 1
            End If

            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub TxtRepairNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRepairNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Repeats the Enter-key steps, so edits there must be mirrored here.
    ''' </summary>
    Private Sub TxtRepairNo_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtRepairNo.MouseDoubleClick

        If MsfSA.Rows.Count <= 1 Then
            MsfSA.Rows.Count = MsfSA.Rows.Count + 1
        End If

        MsfSA.Row = MsfSA.Rows.Count - 1
        MsfSA.Col = 1
        FillProduct(TxtRepairNo.Text)

        If MsfSaProduct.Rows.Count > 1 Then
            MsfSaProduct.Row = 1
        End If

        MsfSaProduct.Col = 2
        MsfSaProduct.Focus()

    End Sub

    Private Sub TxtRepairNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Call FillView()
    End Sub

    ''' <summary>
    ''' Calc runs on every cell move, not just after edits.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Call Calc()
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

End Class
