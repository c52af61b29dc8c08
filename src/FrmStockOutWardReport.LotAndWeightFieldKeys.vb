' Handles keyboard and focus events for the lot and weight entry fields of the stock outward form.
' Pressing Enter moves focus along a fixed field order, and each field's Enter event calls
' BackColorSk with the field and 1. Some fields also normalize or derive values on Enter. Choosing
' a lot reads summed piece and gross-weight totals from the Lot table through SKDATA on TranCon
' and fills the lot, C-column and balance boxes. F1 in TxtWasPer reloads CboTagType from MainCon.
Imports System.Data.SqlClient
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' All six summary boxes are cleared first, so a lot value that is not positive leaves
            ' them blank rather than still showing the previous lot's figures.
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            ' Val reads only the leading number, so a blank or non-numeric entry gives 0 and skips
            ' the query.
            If Val(CboLot.Text) > 0 Then
                Dim drLot As SqlDataReader
                ' Every sum is wrapped in isnull, so a lot with no matching rows returns zeros
                ' rather than nulls. Rows flagged de='Y' are excluded. Only Piece, GrsWeight,
                ' CPiece and CGrsWeight of the eight columns are read below.
                drLot = SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If drLot.Read Then
                    TxtLotPcs.Text = drLot.Item("Piece")
                    TxtLotWt.Text = drLot.Item("GrsWeight")
                    TxtPlusPcs.Text = drLot.Item("CPiece")
                    TxtPlusWt.Text = drLot.Item("CGrsWeight")
                    ' Balance is the lot total minus the C total; for example, 10 pieces and 4 C
                    ' pieces show 6.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                ' Closing the reader here releases TranCon for the next SKDATA call.
                drLot.Close()
            End If
            ' Focus moves on to TxtNode_Id whether or not a lot was found.
            TxtNode_Id.Focus()
        End If

    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The Enter chain runs TxtPcs, TxtOrdRepNo, TxtRateId, TxtGrsWt, TxtLessWt, TxtNetWt, TxtRate,
    ''' then TxtTotStWt.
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
        If e.KeyCode = Keys.Enter Then TxtGrsWt.Focus()
    End Sub
    Private Sub TxtGrsWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtGrsWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGrsWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' The value is rounded to two decimals, then shown with three; for example,
                ' 12.3456 becomes 12.35 and then "12.350".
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
            ' A zero or blank value is shown as empty; Val still reads it as 0 in the net
            ' calculation below.
            If Val(TxtLessWt.Text) = 0 Then
                TxtLessWt.Text = ""
            Else
                TxtLessWt.Text = Format(Val(Format(Val(TxtLessWt.Text), "0.00")), "0.000")
            End If
            ' Net weight is recalculated from both boxes after the less weight is formatted. For
            ' example, 12.350 gross and 0.500 less give "11.850". If gross is blank, the result is
            ' negative.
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
        ' Enter does nothing in this field.
        If e.KeyCode = Keys.Enter Then Exit Sub
        ' F1 refills CboTagType with tag types not marked inactive, ordered by Type, and assigns
        ' the returned combo back to it.
        If e.KeyCode = Keys.F1 Then CboTagType = FillComboBox(CboTagType, "select Type Name,TagTypeCode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "")
    End Sub
    ''' <summary>
    ''' This handler and the two after it carry no Handles clause, so this declaration attaches them
    ''' to no event.
    ''' </summary>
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
            ' From TxtMaking, Enter would pass focus to CboTagType, which in turn passes it to
            ' CboSize.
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
    ''' <summary>
    ''' Like the wastage and making handlers, this one has no Handles clause.
    ''' </summary>
    Private Sub CboStProcode_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 1)
    End Sub
End Class
