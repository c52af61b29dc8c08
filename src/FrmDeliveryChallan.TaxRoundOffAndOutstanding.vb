' Keyboard handlers for the delivery challan entry form that move focus from field to field on
' Enter, call BackColorSk as fields are entered and left, and recompute the amount, TCS, TDS and
' total boxes as text. The total is always rebuilt as amount plus tax plus TCS plus TDS, so each
' handler that changes one of these also rewrites TxtTotal. The two round-off fields keep state
' between Enter presses so that applying a new round-off replaces the earlier one instead of
' stacking on it. For the outstanding grid, calc27 sums the grid's column 6 into TxtCredit and
' sums LstAdd subitem 15 into OutStAmt, and SAVE runs only when those sums agree or the credit is
' zero.
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdView As System.Windows.Forms.Button
    ''' <summary>
    ''' The round-off last added into TxtAmount, kept so a later Enter can take it back out before
    ''' adding the new one.
    ''' </summary>
    Private RndOffApplied As Double
    ''' <summary>
    ''' TxtAmount's text just after the last round-off; if the text no longer matches, the amount
    ''' was edited and the old round-off is not subtracted.
    ''' </summary>
    Private RndOffAmount As String

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged

    End Sub

    Private Sub CboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the database; FillComboBoxNormal returns the combo,
            ' which is assigned back to CboMetal.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMetal.SelectedIndexChanged

    End Sub

    Private Sub ChkLot_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLot.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkLot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkLot.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTagNo.Focus()
        End If
    End Sub

    Private Sub ChkLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLot.Leave
        ' Unlike the other Leave handlers, which pass 0, this one passes 2.
        BackColorSk(sender, 2)
    End Sub

    Private Sub TxtRndOff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRndOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRndOff.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The round-off is folded into the amount itself. A further Enter here, or one after
            ' Calc, replaces the round-off applied before, as long as the amount has not changed since.
            Dim BaseAmt As Double = Val(TxtAmount.Text)
            ' Example: amount 100.00 with round-off 0.40 gives "100.40"; changing the round-off to
            ' -0.40 and pressing Enter again matches "100.40", so the base falls back to 100.00
            ' and the result is 99.60.
            If TxtAmount.Text = RndOffAmount Then BaseAmt = BaseAmt - RndOffApplied
            TxtAmount.Text = Format(BaseAmt + Val(TxtRndOff.Text), "0.00")
            RndOffApplied = Val(TxtRndOff.Text)
            RndOffAmount = TxtAmount.Text
            ' The amount has just changed, so the total is rebuilt from the new amount and the
            ' current tax, TCS and TDS.
            TxtTotal.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text)), "0.00")
            TxtRemarks.Focus()

        End If

    End Sub

    Private Sub TxtRndOff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRndOff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRndOff.TextChanged

    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtStWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStWt.TextChanged

    End Sub

    Private Sub TxtNetWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNetWt.TextChanged

    End Sub

    Private Sub TxtTcsPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcsPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTcsPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTcsPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Resetting first means a zero rate or zero base leaves TCS at 0 instead of its old
            ' value.
            TxtTcs.Text = 0
            If Val(TxtTcsPer.Text) <> 0 And Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) <> 0 Then
                ' TCS is charged on amount plus tax; for example, 1000 + 30 at 1% gives 10.30.
                TxtTcs.Text = Format(Val(Val(TxtAmount.Text) + Val(TxtTax.Text)) * Val(TxtTcsPer.Text) / 100, "0.00")
            End If
            ' TDS uses the amount alone and is rewritten only when both values are nonzero;
            ' otherwise it keeps its previous value.
            If Val(TxtTdsPer.Text) <> 0 And Val(Val(TxtAmount.Text)) <> 0 Then
                TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            End If
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTcs.Focus()

        End If
    End Sub

    Private Sub TxtTcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTotal.Focus()
            ' This second Focus call overrides the first, so focus ends on TxtTdsPer.
            TxtTdsPer.Focus()
        End If
    End Sub

    Private Sub TxtTcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTcsPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTcsPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTaxPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTaxPer.TextChanged

    End Sub

    Private Sub TxtCreditDays_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditDays.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCreditDays_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCreditDays.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtOPWt.Focus()
            ' Passes the same Enter key arguments on, so TxtOPWt's handler runs as if Enter had
            ' been pressed there.
            TxtOPWt_KeyDown(TxtOPWt, e)
        End If
    End Sub

    Private Sub TxtCreditDays_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditDays.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub FillDetails(ByVal ViewTF As Boolean)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Every cell entry re-sums both totals, so TxtCredit stays current while the user moves
    ''' through the grid.
    ''' </summary>
    Private Sub MsfOutStanding_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfOutStanding.EnterCell
        With MsfOutStanding
            calc27()
        End With
    End Sub

    ''' <summary>
    ''' Recomputes TxtCredit and OutStAmt from scratch on each call; the callers then compare the
    ''' two to decide whether to warn or save.
    ''' </summary>
    Private Sub calc27()
        Dim R As Integer

        TxtCredit.Text = 0
        With MsfOutStanding

            ' Row 0 is skipped; only rows 1 to Rows.Count - 1 are summed.
            For R = 1 To .Rows.Count - 1
                TxtCredit.Text = Val(TxtCredit.Text) + Val(.Item(R, 6))
            Next
        End With
        OutStAmt = 0

        '' FOR Total OS AMT
        Dim i As Integer = 0
        With LstAdd
            For i = 0 To .Items.Count - 1
                ' Each value is rounded to two decimals before it is added, and zero entries are
                ' skipped.
                If Val(Format(Val(.Items(i).SubItems(15).Text), "0.00")) <> 0 Then OutStAmt = Val(OutStAmt) + Val(Format(Val(.Items(i).SubItems(15).Text), "0.00"))
            Next
        End With
    End Sub

    Private Sub MsfOutStanding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOutStanding.KeyDown

        With MsfOutStanding
            If e.KeyCode = Keys.Enter Then
                ' A row count of 1 means the grid has no rows to allocate, so Enter moves straight
                ' on to remarks.
                If .Rows.Count = 1 Then
                    TxtRemarks.Focus()
                    Exit Sub
                End If
                ' Fills the current row's column 6 with column 5 negated; for example, "-250"
                ' becomes "250.00".
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                calc27()
                ' The tally check runs only once some credit has been allocated.
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    End If
                End If
            ElseIf e.KeyCode = Keys.R Then
                e.Handled = True
                Dim R As Integer
                R = 0
                ' R clears every allocation in column 6, and calc27 then resets TxtCredit to 0.
                For R = 1 To .Rows.Count - 1
                    .Item(R, 6) = ""
                Next
                calc27()
            ElseIf e.KeyCode = Keys.Escape Then
                calc27()
                ' Escape and Multiply run the same check. SAVE runs when no credit is allocated or
                ' when OutStAmt equals TxtCredit exactly; any other difference only shows the
                ' message.
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    Else
                        SAVE()
                    End If
                Else
                    SAVE()
                End If

            ElseIf e.KeyCode = Keys.Multiply Then
                calc27()
                If Val(TxtCredit.Text) <> 0 Then
                    If Val(OutStAmt) <> Val(TxtCredit.Text) Then
                        MsgBox("Amount Not Tally " & Format(Val(OutStAmt), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                    Else
                        SAVE()
                    End If
                Else
                    SAVE()
                End If

            End If
        End With
    End Sub

    Private Sub calc2()

    End Sub

    Private Sub TxtTcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTcs.TextChanged

    End Sub

    Private Sub TxtTds_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTds.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTds_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTds.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Only the total is rebuilt here; the TDS value typed in is used as it stands.
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTotal.Focus()
        End If
    End Sub

    Private Sub TxtTds_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTds.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTdsPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTdsPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTdsPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTdsPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Resetting first means a zero rate or zero amount leaves TDS at 0.
            TxtTds.Text = 0
            If Val(TxtTdsPer.Text) <> 0 And Val(Val(TxtAmount.Text)) <> 0 Then
                ' Example: amount 1000 at 2% gives 20.00; TCS is not recomputed here.
                TxtTds.Text = Format(Val(Val(TxtAmount.Text)) * Val(TxtTdsPer.Text) / 100, "0.00")
            End If
            TxtTotal.Text = Format(Val(TxtAmount.Text) + Val(TxtTax.Text) + Val(TxtTcs.Text) + Val(TxtTds.Text), "0.00")
            TxtTds.Focus()

        End If
    End Sub
    Private Sub TxtTdsPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTdsPer.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
