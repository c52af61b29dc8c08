' Keeps the chit list's count and amount totals in step with its rows, and copies the total into
' the chit card field. Deleting a row renumbers the remaining rows and recomputes the totals. The
' PAN and discount boxes call BackColorSk with 1 on Enter and 0 on Leave.
Imports SKCOMMONFILE.CommonFile
Imports System.Data.Sql
Imports System.Data.SqlClient


Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSavNo.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Rebuilds the totals from the rows alone, so it is safe to call after any change to LstChit.
    ''' An empty list leaves both totals blank and clears TxtChitCard.
    ''' </summary>
    Private Sub Coll()
        Dim ii As Integer
        With LstChit
            TxtChitTotNos.Text = ""
            TxtChitTotAmt.Text = ""
            ' Rows with amounts 100 and 250.5 give TxtChitTotNos "2", TxtChitTotAmt 350.5 and
            ' TxtChitCard "350.50".
            For ii = 0 To .Items.Count - 1
                TxtChitTotNos.Text = ii + 1
                TxtChitTotAmt.Text = Val(TxtChitTotAmt.Text) + Val(.Items(ii).SubItems(2).Text)
            Next
        End With
        If Val(TxtChitTotAmt.Text) <> 0 Then
            TxtChitCard.Text = Format(Val(TxtChitTotAmt.Text), "0.00")
        Else
            TxtChitCard.Text = ""
        End If
        ' FillChitScheme runs only for the listed company codes, compared after trimming and
        ' upper-casing.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            FillChitScheme()
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            FillChitScheme()
        ElseIf UCase(Trim(compcode)) = "SRRB1" Then
            FillChitScheme()
        End If
    End Sub
    Private Sub CboStSubcode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStSubcode.SelectedIndexChanged
    End Sub

    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        Dim i As Integer
        With LstChit
            If e.KeyCode = Keys.Escape Then
                TxtSlipNo.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Rows are renumbered 1 to n so that numbering has no gap after a removal.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                Coll()
            End If
        End With
    End Sub

    Private Sub TxtPanNo1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPanNo1.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtPanNo1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPanNo1.KeyDown
        ' Enter moves focus straight on to the staff name field.
        If e.KeyCode = Keys.Enter Then TxtStaffName.Focus()
    End Sub
    Private Sub TxtPanNo1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPanNo1.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDiscount_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
