' Field Enter and Leave events call BackColorSk with 1 and 0 to set and clear the focus colour.
' Enter on the keyboard moves on in one of three ways: a Tab keystroke, SelectNextControl, or
' focusing a chosen field after SkCheck runs. Pure weight is the one field whose move waits on the
' shared SkChk flag, which it clears again after moving. Two timers share one tick handler that
' ends the program once MainForm's date range has run out. The form-level PrintRow is handed to
' the grid printing routine on every page.
Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class TransactionRecFrm


    Private Sub CmbProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbProduct.SelectedIndexChanged

    End Sub


    Private Sub CmbSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSubProduct.SelectedIndexChanged

    End Sub

    Private Sub DtpBillDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        ' KeyCode 13 is the Enter key. SendKeys sends a Tab keystroke, so where focus lands
        ' follows the form's tab order, and changing TabIndex values changes it.
        If e.KeyCode = 13 Then SendKeys.Send("{Tab}")
    End Sub

    Private Sub DtpTranDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpTranDate.KeyDown
        If e.KeyCode = 13 Then
            ' Dates are checked against the session date, not the system clock. A rejected date
            ' keeps focus on the picker.
            If DtpTranDate.Value > DateSessionDate Then
                ' Only a date later than the session date is refused; the session date itself is
                ' accepted.
                MsgBox("Not Accept Future Date ")
                DtpTranDate.Focus()
            Else
                SendKeys.Send("{Tab}")
            End If
        End If
    End Sub


    Private Sub TxtAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtAmount.TextChanged

    End Sub

    Private Sub TxtDummy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDummy.Enter
        ' The 1 on entry pairs with the 0 in the matching Leave handler. A field given one without
        ' the other either never gets its focus colour or keeps it after focus moves away.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtDummy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDummy.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMc.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMc.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub TxtMc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMc.TextChanged

    End Sub

    Private Sub TxtOthers_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = 13 Then
            ' Others routes by value regardless of SkChk. A charge needs a remark, and no charge
            ' skips straight to pure weight.
            SkCheck(sender, 3)
            ' Val reads only the leading number, so blank or non-numeric text counts as 0 and goes
            ' to pure weight, while "12.5" or "12.5 rs" goes to the remark field. A negative
            ' figure also goes to pure weight.
            If Val(TxtOthers.Text) > 0 Then
                TxtOthRemarks.Focus()
            Else
                TxtPureWeight.Focus()
            End If
        End If
    End Sub

    Private Sub TxtOthers_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOthers.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPureWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPureWeight.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPureWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPureWeight.KeyDown
        If e.KeyCode = 13 Then
            SkCheck(sender, 2)
            ' When SkChk is still False after SkCheck, focus stays on pure weight. Setting it back
            ' to False after the move means a later Enter cannot pass on a stale True.
            If SkChk = True Then
                TxtRate.Focus()
                SkChk = False
            End If
        End If
    End Sub

    Private Sub TxtPureWeight_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPureWeight.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>The focus colour of the fields, as the screen's other fields take it.</summary>
    Private Sub Fields_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboCategory.Enter, CboMetalType.Enter, CboPBranch.Enter, CboPCW.Enter, CboStSize.Enter, CboTaxType.Enter, ChkAdjustWt.Enter, CmbProduct.Enter, CmbSubProduct.Enter, TxtDiaTax.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtLessWt.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtNetWt.Enter, TxtPurDiaAmt.Enter, TxtPurDiaWt.Enter, TxtPurit.Enter, TxtStPcs.Enter, TxtStRate.Enter, TxtStTax.Enter, TxtStTaxPer.Enter, TxtStWt.Enter, TxtStnTax.Enter, TxtTSalDiaAmt.Enter, TxtTSalDiaWt.Enter, TxtTagNo.Enter, TxtTax.Enter, TxtTaxPer.Enter, TxtThreadWt.Enter, TxtTotAm.Enter, TxtTotAmount.Enter, TxtTotDiaAmt.Enter, TxtTotDiaWt.Enter, TxtTotDiaWtCt.Enter, TxtTotDiaWtTot.Enter, TxtTotOthers.Enter, TxtTotPieces.Enter, TxtTotPureWeight.Enter, TxtTotStAmt.Enter, TxtTotStWt.Enter, TxtTotStWtCt.Enter, TxtTotStWtGm.Enter, TxtTotStWtTot.Enter, TxtTotTax.Enter, TxtTotWastage.Enter, TxtTotWeight.Enter, TxtTotal.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter, TxtWastage.Enter, txtTotMc.Enter
        ' Adding a control to this list gives it the focus colour. It also has to be in
        ' Fields_Leave's list, which passes 0, or the colour stays after focus moves away.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Fields_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboCategory.Leave, CboHm.Leave, CboMC.Leave, CboMetalType.Leave, CboPBranch.Leave, CboPCW.Leave, CboStSize.Leave, CboStSubcode.Leave, CboTaxType.Leave, CboWas.Leave, ChkAdjustWt.Leave, TxtAmount.Leave, TxtDiaTax.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtHMpcs.Leave, TxtHMper.Leave, TxtLessWt.Leave, TxtMCfix.Leave, TxtMCgm.Leave, TxtMCpcs.Leave, TxtMCper.Leave, TxtNetWt.Leave, TxtOPWt.Leave, TxtPurDiaAmt.Leave, TxtPurDiaWt.Leave, TxtPurit.Leave, TxtStAmt.Leave, TxtStPcs.Leave, TxtStRate.Leave, TxtStTax.Leave, TxtStTaxPer.Leave, TxtStWt.Leave, TxtStnTax.Leave, TxtTSalDiaAmt.Leave, TxtTSalDiaWt.Leave, TxtTax.Leave, TxtTaxPer.Leave, TxtThreadWt.Leave, TxtTotAm.Leave, TxtTotAmount.Leave, TxtTotDiaAmt.Leave, TxtTotDiaWt.Leave, TxtTotDiaWtCt.Leave, TxtTotDiaWtTot.Leave, TxtTotOthers.Leave, TxtTotPieces.Leave, TxtTotPureWeight.Leave, TxtTotStAmt.Leave, TxtTotStWt.Leave, TxtTotStWtCt.Leave, TxtTotStWtGm.Leave, TxtTotStWtTot.Leave, TxtTotTax.Leave, TxtTotWastage.Leave, TxtTotWeight.Leave, TxtTotal.Leave, TxtWasFix.Leave, TxtWasPcs.Leave, TxtWasPer.Leave, TxtWasgm.Leave, TxtWastage.Leave, txtTotMc.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter goes on to the next field.</summary>
    Private Sub Fields_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown, CboCategory.KeyDown, CboMetalType.KeyDown, CboPBranch.KeyDown, CboStSize.KeyDown, CboTaxType.KeyDown, ChkAdjustWt.KeyDown, ChkVendorProduct.KeyDown, LstSt.KeyDown, MSFView.KeyDown, TxtMc.KeyDown, TxtPurit.KeyDown, TxtStPcs.KeyDown, TxtStRate.KeyDown, TxtStTax.KeyDown, TxtStTaxPer.KeyDown, TxtStWt.KeyDown, TxtStnTax.KeyDown, TxtThreadWt.KeyDown, TxtWastage.KeyDown
        ' The arguments move forward in tab order to the next tab stop, looking inside containers
        ' and wrapping from the last control back to the first. Unlike SendKeys, this starts from
        ' the sender, not from whatever control holds focus.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub Fields_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBillNo.TextChanged, TxtBullion.TextChanged, TxtMCfix.TextChanged, TxtOthers.TextChanged, TxtPieces.TextChanged, TxtPurit.TextChanged, TxtStAmt.TextChanged, TxtStRate.TextChanged, TxtStTax.TextChanged, TxtStTaxPer.TextChanged, TxtTax.TextChanged, TxtTotal.TextChanged, TxtWastage.TextChanged, TxtWeight.TextChanged, CboBranch.SelectedIndexChanged, CboMetalType.SelectedIndexChanged, CboPBranch.SelectedIndexChanged, CboWas.SelectedIndexChanged, CmbParty.SelectedIndexChanged, ChkAdjustWt.CheckedChanged, ChkVendorProduct.CheckedChanged

    End Sub

    ''' <summary>The timers run the licence check, as the tagging screens' timer does.</summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick, Timer1.Tick
        ' The check fires once MainForm's from date is later than its to date. Both timers are
        ' switched off before the message box, so ticks arriving while it is open do not raise
        ' more boxes. End then stops the whole program without the forms' normal closing.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False : Timer1.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' This is a form field rather than a local, so its value lasts between the PrintPage calls of
    ''' a print job.
    ''' </summary>
    Private PrintRow As Integer

    ''' <summary>The report (Msf) on the printer.</summary>
    Private Sub SKPrintB_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintB.PrintPage
        ' Every page goes to PrintGridPage with the same grid, title and row field, so all paging
        ' is left to that routine.
        PrintGridPage(e, Msf, "ORNAMENT TRANSACTION REPORT", PrintRow)
    End Sub
End Class
