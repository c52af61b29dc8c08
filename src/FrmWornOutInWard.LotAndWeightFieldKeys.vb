' Handles keyboard entry on this form: pressing Enter in each field moves focus to the next field,
' and entering a field passes it to BackColorSk. The focus chains are CboLot to TxtNode_Id;
' TxtPcs, TxtOrdRepNo, TxtRateId, TxtGrsWt, TxtLessWt, TxtNetWt, TxtRate to TxtTotStWt; and
' CboTagType to CboSize. Enter in the lot combo reads summed totals for that lot from the Lot
' table over TranCon and fills the lot, C and balance boxes. Gross and less weights are rounded as
' they are confirmed, and net weight is worked out from them.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    Private Sub CboLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim sdr As SqlClient.SqlDataReader
            ' All six boxes are blanked first, so a lot number that is zero or not a number leaves
            ' them empty rather than showing the previous lot's figures.
            TxtLotPcs.Text = ""
            TxtLotWt.Text = ""
            TxtPlusPcs.Text = ""
            TxtPlusWt.Text = ""
            TxtBalPcs.Text = ""
            TxtBalWt.Text = ""
            ' Val returns 0 for text that does not start with a number, so such text skips the
            ' query.
            If Val(CboLot.Text) > 0 Then
                ' The query sums every Lot row with this number that is not flagged de='Y'.
                ' Without a GROUP BY it returns one row, and the isnull wrappers turn a lot with
                ' no rows into zeros.
                sdr = SKDATA("select isnull(sum(isnull(Piece,0)),0) Piece,isnull(sum(isnull(GrsWeight,0)),0) GrsWeight,isnull(sum(isnull(NetWeight,0)),0) NetWeight,isnull(sum(isnull(Amount,0)),0)Amount,isnull(sum(isnull(CPiece,0)),0)CPiece,isnull(sum(isnull(CGrsWeight,0)),0)CGrsWeight,isnull(sum(isnull(CNetWeight,0)),0)CNetWeight,isnull(sum(isnull(CAmount,0)),0)CAmount from Lot L where lotno=" & Val(CboLot.Text) & " and isnull(de,'')<>'Y' ", TranCon)
                If sdr.Read Then
                    TxtLotPcs.Text = sdr!Piece
                    TxtLotWt.Text = sdr!GrsWeight
                    TxtPlusPcs.Text = sdr!CPiece
                    TxtPlusWt.Text = sdr!CGrsWeight
                    ' Balance is the lot total minus the C total. For example, 10 lot pieces with
                    ' 4 C pieces gives 6, and a gross weight of 25.5 with 10.25 C gives 15.25.
                    TxtBalPcs.Text = Val(TxtLotPcs.Text) - Val(TxtPlusPcs.Text)
                    TxtBalWt.Text = Val(TxtLotWt.Text) - Val(TxtPlusWt.Text)
                End If
                sdr.Close()
            End If
            ' Focus moves on even when no lot was looked up.
            TxtNode_Id.Focus()
        End If
    End Sub

    Private Sub TxtPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Enter
        BackColorSk(sender, 1)
    End Sub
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
            ' A zero or non-numeric entry is cleared instead of showing 0.000.
            If Val(TxtGrsWt.Text) = 0 Then
                TxtGrsWt.Text = ""
            Else
                ' The inner format rounds to two decimals and the outer one pads to three places.
                ' For example, 12.3456 becomes 12.35 and is shown as 12.350.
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
            ' Net weight is taken from the values now in the gross and less boxes and rounded the
            ' same way. For example, 12.350 less 0.100 shows 12.250, and a blank less weight
            ' leaves net equal to gross.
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
    Private Sub TxtWasPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter does nothing here, and F1 reloads the tag type list.
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            ' The list holds active tag types, with Type as the name and TagTypeCode as the code,
            ' sorted by Type. The filled combo returned by FillComboBox replaces CboTagType.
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
