' Drives keyboard flow and focus highlighting on the stock inward report form. Most handlers pass
' the sender to BackColorSk, with 1 when a field gains focus and 0 when it loses it. KeyDown
' handlers move focus along fixed Enter-key chains, such as node id, from-tag, to-tag, then
' branch, or the stone and diamond totals ending at TxtWasgm. Confirming the to-date fills the lot
' list and enables viewing. A timer compares two MainForm date pickers and ends the program once
' the first is later than the second.
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    Dim SALES As Boolean
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to it; CboBranch is where focus
    ''' lands after Enter in the to-tag box.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The name differs from the control, but the Handles clause binds it to TxtPurCost;
    ''' BackColorSk gets the sender, so the method name has no effect.
    ''' </summary>
    Private Sub TextBox13_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurCost.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TextBox13_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPurCost.Leave
        BackColorSk(sender, 0)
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

    Private Sub TxtRateId_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRateId.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Final step of the tag-range chain that starts at TxtNode_Id and passes through TxtFrTagNo;
    ''' keys other than Enter leave focus where it is.
    ''' </summary>
    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' End of the totals chain: stone weight, then stone amount, then diamond weight, then diamond
    ''' amount; Enter here moves on to TxtWasgm.
    ''' </summary>
    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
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

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The exit button does not close or dispose this form. It minimizes it, shows MainForm's
    ''' Picture1 and calls MainForm.ViewSet, so the instance and its field values stay alive for the
    ''' next time it is shown.
    ''' </summary>
    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
        ' Clears the key hints that Msf_Enter writes, so the help label only lists grid keys while
        ' the grid is the last of these controls entered.
        LblHelp.Text = ""
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter
    End Sub

    ''' <summary>
    ''' Enter on the to-date is the only place in this code that enables CmdView, so the view
    ''' command depends on the date range being confirmed this way first.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            ' Rebuilds CboLot from the lot numbers that have Taged rows with RDate inside the
            ' picked range. Taged rows and Lot rows whose de column is 'Y' are excluded, and
            ' isnull turns a null de into an empty string so null rows still pass. Both dates are
            ' sent as text in the dd/MMM/yyyy pattern, with a month abbreviation in place of a
            ' month number. The query returns a null Code for each row, and the result of
            ' FillComboBox is assigned back to CboLot.
            CboLot = conset.FillComboBox(CboLot, "Select LotNo Name,Null Code From Lot where lotno in(Select Distinct LotNo from Taged where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and  '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'') <>'Y')  and isnull(de,'') <>'Y' order by LotNo", conset.TranCon, "ALL")
            ' Focus moves to the freshly filled lot list, continuing the Enter chain that starts
            ' at DtpFrDate.
            CboLot.Focus()
        End If
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' First step of the tag-range chain: node id, then from-tag, then to-tag, then branch.
    ''' </summary>
    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFrTagNo.Focus()
    End Sub

    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then TxtToTagNo.Focus()
    End Sub

    Private Sub TxtFrTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLotPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNode_Id_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Runs on every SkTimer tick and reads MainForm's date pickers rather than this form's own
    ''' DtpFrDate and DtpToDate.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box appears. MsgBox runs its own message
            ' loop, so a still-enabled timer could keep firing while the box waits and stack
            ' further boxes.
            SkTimer.Enabled = False
            ' After the user dismisses the box, the End statement stops the whole application at
            ' once, not only this form.
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' The help label is filled only when the grid Msf gains focus; it lists the single-letter keys
    ''' and F4 as plain text for the user.
    ''' </summary>
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[D] SINGLE BARCODE PRINT [P] PRINT [F4] EXCEL POSTING [E] EDIT SALES RATE ONLY [B] BULK BARCODE PRINT "
    End Sub

End Class
