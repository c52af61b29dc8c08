' Handles keyboard entry on the outward report screen and prints one page of an outward voucher.
' Enter and Leave events switch a box between the entry colour and the normal one through
' BackColorSk, and Enter keys move the focus along fixed chains of controls. The charge boxes
' either clear a zero entry and move to an alternative box, or format the value and move on to the
' next group or to View. Confirming the date range reloads the lot list from the tag table. The
' print handler reads the voucher keys from SupSalPrint.txt, reads the matching OutWardTrans rows
' and draws them as fixed-width columns with totals.
Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling FrmStockInWardReport (and the other
' stock screens of the same layout) handle the same controls; the entry boxes it keeps hidden
' take the focus colours and pass Enter on, as theirs do.
Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CboLot_KeyPress is the only shown code that reads this flag, and it starts as False, the
    ''' Boolean default.
    ''' </summary>
    Dim StrPass As Boolean

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Every Leave handler here calls BackColorSk with pattern 0, and BackColorSk turns any pattern
    ''' other than 1 or 2 into white, so a box gets its normal colour back when the focus leaves it.
    ''' </summary>
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Pattern 1 is the aqua entry colour, so the box that has the focus stands out from the
        ' others.
        BackColorSk(sender, 1)
        LblHelp.Text = "[F4] EXPAND/SHRINK  [F1] REFRESH "
    End Sub

    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
        ' The help line is emptied here so that a hint left by an earlier box does not stay on
        ' screen while the date is chosen.
        LblHelp.Text = ""
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' From date passes to To date. Confirming the To date is what reloads the lot list.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged


    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' View is enabled as soon as the range is confirmed, before any lot is picked.
            CmdView.Enabled = True
            ' Lists only lots that have at least one tag received between the two picked dates,
            ' both ends included. A null de counts as not 'Y', and both the tag rows and the lot
            ' row must pass that test. The dates go in as the pickers' dates, and CboLot is
            ' replaced by whatever SKFillCombo returns.
            CboLot = conset.SKFillCombo(CboLot, "Select LotNo Name,Null Code From Lot where lotno in(Select Distinct LotNo from Taged where RDate between @FrDate and @ToDate and isnull(de,'') <>'Y')  and isnull(de,'') <>'Y' order by LotNo", conset.TranCon, "ALL",
                                        "@FrDate", DtpFrDate.Value.Date, "@ToDate", DtpToDate.Value.Date)
            ' The focus goes to the lot list only after the list has been rebuilt for the new
            ' range.
            CboLot.Focus()
        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' Shows the grid's key commands. This part of the class does not act on those keys.
        LblHelp.Text = "[D] SINGLE BARCODE PRINT [P] PRINT [F4] EXCEL POSTING [E] EDIT SALES RATE ONLY [B] BULK BARCODE PRINT "
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every typed character as handled stops the grid from taking typed input. KeyDown
        ' still runs, so Enter reaches Field_KeyDown.
        e.Handled = True
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The check compares the two date pickers on the main window, not the ones on this screen.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the modal message appears, because its ticks keep
            ' running while the MsgBox is open and would otherwise stack up more messages.
            SkTimer.Enabled = False
            ' After the user closes the message, End shuts the whole application down at once, not
            ' just this screen.
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub TxtBalPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        ' This is one link in the Enter chain Node_Id → FrTagNo → ToTagNo → CboBranch → DtpToDate,
        ' which ends by confirming the range and loading the lots.
        If e.KeyCode = Keys.Enter Then TxtToTagNo.Focus()
    End Sub

    Private Sub TxtFrTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLessWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLotPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLotWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFrTagNo.Focus()
    End Sub

    Private Sub TxtNode_Id_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOrdRepNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The Handles clause decides which control this serves. Here that is TxtPurCost, whatever the
    ''' method name says.
    ''' </summary>
    Private Sub TextBox13_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurCost.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TextBox13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurCost.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRateId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE TAGNO"
    End Sub

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the tag box skips the rest of the form and goes straight to CboTransport.
            CboTransport.Focus()
        End If
    End Sub

    Private Sub TxtTagNo_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged


    End Sub

    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        ' Enter in the To tag box goes to the branch list, and CboBranch_KeyDown then sends it
        ' back to the To date.
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
        ' This is the last link in the stone and diamond chain TotStWt → TotStAmt → TotDiaWt →
        ' TotDiaAmt → Wasgm. From Wasgm, Field_KeyDown moves on in tab order.
        If e.KeyCode = Keys.Enter Then
            TxtWasgm.Focus()
        End If
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotDiaAmt.Focus()
        End If
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotDiaWt.Focus()
        End If
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtTotStAmt.Focus()
        End If
    End Sub

    Private Sub TxtTotStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        ' While StrPass is False, typed keys are left unhandled, so the lot combo keeps its normal
        ' typing and search.
        If StrPass = False Then e.Handled() = False
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If Not (e.KeyCode = Keys.Enter) Then
            ' F1 reloads the size list from SizeMaster and leaves out rows whose active flag is
            ' 'N'. A null flag counts as active. Keys other than F1 and Enter fall through to the
            ' combo.
            If e.KeyCode = Keys.F1 Then CboSize = FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, "")
        Else
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

    Private Sub TxtBalPcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalPcs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Every character typed into the balance pieces box is swallowed, so the user cannot type
        ' into it.
        e.Handled = True
    End Sub

    Private Sub TxtGrsWt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub

    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        ' The hallmark boxes form a fallback chain gm → per → fix → pcs. A value that Val reads as
        ' zero, which includes blank or non-numeric text, clears the box and moves to the next way
        ' of charging. Any other value is shown with two decimals and ends the chain at View.
        If e.KeyCode = Keys.Enter Then
            If Val(TxtHMfix.Text) = 0 Then
                TxtHMfix.Text = ""
                TxtHMpcs.Focus()
            Else
                ' Example: "12.5" becomes "12.50", View is enabled and gets the focus.
                TxtHMfix.Text = Format(Val(TxtHMfix.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtHMgm.Text) = 0 Then
                TxtHMgm.Text = ""
                TxtHMper.Focus()
            Else
                TxtHMgm.Text = Format(Val(TxtHMgm.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pieces is the last choice in the hallmark chain. It goes to View whether the value
            ' is zero or not, so the chain always ends there.
            If Val(TxtHMpcs.Text) = 0 Then
                TxtHMpcs.Text = ""
            Else
                TxtHMpcs.Text = Format(Val(TxtHMpcs.Text), "0.00")
            End If
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtHMper.Text) = 0 Then
                TxtHMper.Text = ""
                TxtHMfix.Focus()
            Else
                TxtHMper.Text = Format(Val(TxtHMper.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        ' The making charge boxes form the chain per → fix → pcs, and gm falls back to per. Every
        ' non-zero value, and pcs in either case, hands the focus to TxtHMgm, the first hallmark
        ' box.
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMCfix.Text) = 0 Then
                TxtMCfix.Text = ""
                TxtMCpcs.Focus()
            Else
                TxtMCfix.Text = Format(Val(TxtMCfix.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMCgm.Text) = 0 Then
                TxtMCgm.Text = ""
                TxtMCper.Focus()
            Else
                TxtMCgm.Text = Format(Val(TxtMCgm.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMCpcs.Text) = 0 Then
                TxtMCpcs.Text = ""
            Else
                TxtMCpcs.Text = Format(Val(TxtMCpcs.Text), "0.00")
            End If
            TxtHMgm.Focus()

        End If
    End Sub

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMCper.Text) = 0 Then
                TxtMCper.Text = ""
                TxtMCfix.Focus()
            Else
                TxtMCper.Text = Format(Val(TxtMCper.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtPcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub

    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The wastage chain runs fix → pcs, and any non-zero value moves on to TxtMCgm, the
            ' first making charge box.
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                ' The value is rounded to two decimals first and then shown with three. Example:
                ' "1.2345" → "1.23" → "1.230", so the third decimal is always 0.
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                ' Pieces is the last wastage choice, so it always moves on to TxtMCgm. A non-zero
                ' value gets the same two-then-three decimal rounding, for example "4" → "4.000".
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If

            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub TxtWasPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged

    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' The arguments move forward in tab order, use only tab-stop controls, include nested
        ' controls and wrap past the last control back to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        ' For a ComboBox, F4 toggles the drop-down, so the product list opens as soon as the box
        ' gets the focus.
        SendKeys.Send("{F4}")
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown, CboSubProName.KeyDown, Msf.KeyDown, TxtBarTagNo.KeyDown, TxtWasgm.KeyDown
        ' One handler serves the product combos, the grid, the bar tag box and the wastage gm box.
        ' In each of them Enter means go to the next control in tab order.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub
    ' One page of the outward voucher that RecPrint1 prepares: its heading (ORIGINAL), the lines
    ' of the voucher named in SupSalPrint.txt (as RecPrint1 reads it) from OutWardTrans, their
    ' totals and the tax summary RecPrint1 put in TaxArray.
    Private Sub SKPrintB_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintB.PrintPage
        ' Y starts at the top margin and grows by one font line height for each Line call. Every
        ' row is drawn at the left margin.
        Dim F As New Font("Courier New", 9), Y As Single = e.MarginBounds.Top
        Dim Line As Action(Of String) = Sub(T)
                                            e.Graphics.DrawString(T, F, Brushes.Black, e.MarginBounds.Left, Y)
                                            Y += F.GetHeight(e.Graphics)
                                        End Sub
        Dim Voucher() As String = IO.File.ReadAllLines(conset.SKCurDir & "\SupSalPrint.txt")
        ' Part keeps the trimmed text after the first colon. Example: "OUTWARD NO : 125" gives
        ' "125". With no colon, InStr returns 0, so Mid starts at 1 and the whole line is kept.
        Dim Part As Func(Of Integer, String) = Function(N) Trim(Mid(Voucher(N), InStr(Voucher(N), ":") + 1))
        Line(PrnHead & "   OUTWARD NO : " & Part(1) & "   DATE : " & Format(CDate(Part(4)), "dd/MMM/yyyy"))
        ' The columns are 30, 8, 10 and 13 characters wide with single spaces between them, 64 in
        ' all. LSet pads or cuts text to its width on the left, and RSet pads on the left so
        ' numbers line up on the right.
        Line(LSet("ITEM", 30) & " " & RSet("PCS", 8) & " " & RSet("WEIGHT", 10) & " " & RSet("AMOUNT", 13))
        ' The rows must match all five voucher keys, and rows flagged deleted ('Y') or adjusted
        ' ('A') are left out. A null flag counts as neither. The item name is looked up in the
        ' main database's SubProduct table, and a missing name comes back as null.
        Dim Cmd As SqlCommand = SKCommand("select (select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Item,D.Pieces,D.weight,D.Amount,D.Tax from OutWardTrans D " &
                                  "where isnull(D.de,'')<>'Y' and isnull(D.adjflag,'')<>'A' and D.refno=@RefNo and D.RecIssNo=@No and D.RecIss=@RecIss and D.yearcontrol=@Year and D.rdate=@Date", TranCon)
        ' The reference number and outward number are sent as numbers through Val. The code and
        ' the year are sent as text, and the date as a parsed date.
        Cmd.Parameters.AddWithValue("@RefNo", Val(Part(0))) : Cmd.Parameters.AddWithValue("@No", Val(Part(1)))
        Cmd.Parameters.AddWithValue("@RecIss", Part(2)) : Cmd.Parameters.AddWithValue("@Year", Part(3)) : Cmd.Parameters.AddWithValue("@Date", CDate(Part(4)))
        Dim Rd As SqlDataReader = Cmd.ExecuteReader
        Do While Rd.Read
            ' Concatenating with "" turns a DBNull field into an empty string, so a null name
            ' prints blank and Val reads a null number as 0. Names longer than 30 characters are
            ' cut at 30.
            Line(LSet(Rd("Item") & "", 30) & " " & RSet(Format(Val(Rd("Pieces") & ""), "0"), 8) & " " & RSet(Format(Val(Rd("weight") & ""), "0.000"), 10) & " " & RSet(Format(Val(Rd("Amount") & ""), "0.00"), 13))
            ' These totals are only added to here and are never reset in this method, so they must
            ' be zero when the page starts for the TOTAL line to cover just this voucher.
            TotPiecesB += Val(Rd("Pieces") & "") : TotWt += Val(Rd("weight") & "") : TotAmountB += Val(Rd("Amount") & "") : TaxB += Val(Rd("Tax") & "")
        Loop
        Rd.Close()
        Line(LSet("TOTAL", 30) & " " & RSet(Format(TotPiecesB, "0"), 8) & " " & RSet(Format(TotWt, "0.000"), 10) & " " & RSet(Format(TotAmountB, "0.00"), 13))
        ' The tax summary lines are printed as they stand, and blank or null entries are skipped.
        For Each T As String In TaxArray
            If Trim(T & "") <> "" Then Line(T)
        Next
        ' After the 30-character label and a space, the 33-character field ends at column 64, the
        ' same place as the amount column (8+1+10+1+13 = 33). The label reads IGST when that flag
        ' is set and TAX otherwise.
        Line(LSet(IIf(IGST, "IGST", "TAX"), 30) & " " & RSet(Format(TaxB, "0.00"), 33))
        ' The voucher is always printed as a single page.
        e.HasMorePages = False
    End Sub

End Class
