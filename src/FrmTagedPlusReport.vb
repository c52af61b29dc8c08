' Handles keyboard data entry on this form. Pressing Enter in the lot combo reads summed
' quantities for that lot from the Lot table and fills the lot, plus and balance boxes. The other
' handlers highlight a field through BackColorSk when it gets focus and move focus on Enter along
' a fixed chain: pieces, order rep no, rate id, gross weight, less weight, net weight, rate, total
' stone weight. Weight boxes are rounded to two decimals and shown with three, and net weight is
' recomputed when less weight is confirmed.
Imports System.Data.SqlClient

Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' All six boxes are cleared first, so a lot number of zero or non-numeric text leaves
            ' them blank rather than showing the previous lot's figures.
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            If Val(CboLot.Text) > 0 Then
                ' Rows marked de = 'Y' are left out of the sums. With no GROUP BY the aggregate
                ' returns one row even when nothing matches, and the outer isnull turns those
                ' empty sums into 0. The C-prefixed sums feed the plus boxes.
                Dim Rs As SqlDataReader = SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If Rs.Read Then
                    TxtLotPcs.Text = Rs!Piece
                    TxtLotWt.Text = Rs!GrsWeight
                    TxtPlusPcs.Text = Rs!CPiece
                    TxtPlusWt.Text = Rs!CGrsWeight
                    ' Balance is lot minus plus, e.g. 10 lot pieces with 4 plus pieces gives 6.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                Rs.Close()
            End If
            TxtNode_Id.Focus()
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOrdRepNo.Focus()
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRateId.Focus()
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then TxtGrsWt.Focus()
    End Sub

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val gives 0 for an empty box or non-numeric text, so such entries are cleared
            ' instead of formatted.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' Rounds to two decimals first, then displays three places, e.g. 12.3456 becomes
                ' "12.35" and then "12.350".
                TxtGrsWt.Text = Format(Val(Format(Val(TxtGrsWt.Text), "0.00")), "0.000")
            End If
            TxtLessWt.Focus()
        End If
    End Sub

    Private Sub TxtLessWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtLessWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLessWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If

            ' Net weight is gross minus less with the same two-decimal rounding, e.g. 12.350 -
            ' 1.200 gives "11.150". A blank less weight counts as 0, so net equals gross. Any net
            ' value typed earlier is overwritten.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")

            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtRate.Focus()
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        ' Tag type leads to the size combo and is not part of the weight chain.
        If e.KeyCode = Keys.Enter Then CboSize.Focus()
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTotStWt.Focus()
    End Sub

End Class
