' Drives Enter-key navigation and weight entry on the stock inward form, and marks each focused
' field by calling BackColorSk with 1. Pressing Enter in the lot combo reads summed figures for
' that lot from the Lot table through SKDATA on TranCon, then shows lot, C and balance pieces and
' weights. The weight boxes round what is typed and derive net weight from gross minus less
' weight. Most Enter handlers pass focus along a fixed chain of fields, and F1 in TxtWasPer
' reloads the tag type list.
Imports System.Data.SqlClient
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can bind to these boxes.
    ''' </summary>
    Friend WithEvents TxtLessWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        Dim dr As SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' Clearing the six boxes first means a lot number that is not positive never leaves an
            ' earlier lot's figures on screen.
            TxtLotPcs.Text = "" : TxtLotWt.Text = "" : TxtPlusPcs.Text = "" : TxtPlusWt.Text = "" : TxtBalPcs.Text = "" : TxtBalWt.Text = ""
            ' Val returns 0 for non-numeric text, so such input skips the query.
            If Val(CboLot.Text) > 0 Then
                ' The inner isnull treats null columns as 0, and the outer isnull turns the sum
                ' over no matching rows into 0, so an unknown lot shows zeros; rows whose de is
                ' 'Y' are left out.
                dr = SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If dr.Read Then
                    TxtLotPcs.Text = dr("Piece") : TxtLotWt.Text = dr("GrsWeight") : TxtPlusPcs.Text = dr("CPiece") : TxtPlusWt.Text = dr("CGrsWeight")
                    ' Balance is lot pieces minus C pieces, e.g. 50 and 12 give 38; the weight
                    ' line below works the same way on gross weights.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                ' Closing the reader frees TranCon for the next command run on it.
                dr.Close()
            End If
            ' Focus moves on whether or not the lot was found.
            TxtNode_Id.Focus()
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves through TxtPcs, TxtOrdRepNo, TxtRateId, TxtGrsWt, TxtLessWt, TxtNetWt, TxtRate
    ''' and then TxtTotStWt.
    ''' </summary>
    Private Sub TxtPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOrdRepNo.Focus()
        End If
    End Sub

    Private Sub TxtOrdRepNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOrdRepNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrdRepNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRateId.Focus()
        End If
    End Sub

    Private Sub TxtRateId_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRateId_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRateId.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGrsWt.Focus()
        End If
    End Sub

    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Zero or non-numeric input is blanked rather than shown as 0.000.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' Rounds to two decimals, then shows three places, e.g. 12.3456 becomes 12.35 and
                ' then 12.350.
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
            ' Net weight is gross minus less, rounded the same way, e.g. 12.350 minus 1.100 gives
            ' 11.250; a blank less weight counts as 0, so net equals gross, and a less weight
            ' above gross gives a negative net.
            TxtNetWt.Text = Format(Val(Format(Val(Val(TxtGrsWt.Text) - Val(TxtLessWt.Text)), "0.00")), "0.000")
            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtNetWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNetWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNetWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtRate.Focus()
        End If
    End Sub

    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        ' Enter does nothing here; F1 replaces CboTagType with the list FillComboBox returns for
        ' tag types not marked inactive, ordered by Type.
        If e.KeyCode = Keys.Enter Then
        ElseIf e.KeyCode = Keys.F1 Then
            CboTagType = FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "")
        End If
    End Sub

    Private Sub TxtWastage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub TxtMakPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub

    Private Sub TxtMaking_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            ' Passes focus to the tag type combo, which in turn hands Enter on to CboSize.
            CboTagType.Focus()
        End If
    End Sub

    Private Sub CboTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTagType.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSize.Focus()
        End If
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStWt.Focus()
        End If
    End Sub

    Private Sub CboStProcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub

End Class
