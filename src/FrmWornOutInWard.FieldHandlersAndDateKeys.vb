' Drives keyboard data entry on this form: pressing Enter in a field tidies its number and moves
' focus along a fixed route, and most edit controls call BackColorSk(sender, 1) on Enter and
' BackColorSk(sender, 0) on Leave. The route runs from the tag range to CboBranch, and through the
' stone and diamond totals into three field groups (TxtWas*, TxtMC*, TxtHM*), ending on CmdView.
' Each group has grams, percent, fix and pieces boxes tried in that order. A non-zero entry jumps
' to the next group, while a zero or blank one clears itself and drops to the group's next box.
' The date pickers load CboLot for the chosen range, the exit button minimises the form instead of
' closing it, and a timer ends the program once MainForm's from date passes its to date.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    Dim SALES As Boolean

    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        ' KeyCode 13 is Keys.Enter, so every other key passes through untouched.
        If e.KeyCode = 13 Then
            ' Val returns 0 for blank or non-numeric text, so "" or "abc" counts as no entry. The
            ' box is emptied and focus falls to TxtWasPer, the next alternative in the same group.
            If Val(TxtWasgm.Text) = 0 Then TxtWasgm.Text = "" : TxtWasPer.Focus() : Exit Sub

            ' Rounds to two decimals first and then shows three, so the third decimal is always
            ' zero: "1.2345" gives Val 1.2345, then "1.23", then 1.23, then "1.230".
            TxtWasgm.Text = Format(Val(Format(Val(TxtWasgm.Text), "0.00")), "0.000")
            ' A non-zero grams value settles the TxtWas group, so its percent, fix and pieces
            ' boxes are skipped.
            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank moves to TxtMCper, the second of the four TxtMC alternatives.
            If Val(TxtMCgm.Text) = 0 Then TxtMCgm.Text = "" : TxtMCper.Focus() : Exit Sub
            ' The TxtMC and TxtHM boxes keep two decimals, unlike the three shown in TxtWasgm,
            ' TxtWasFix and TxtWasPcs: "2.5" becomes "2.50".
            TxtMCgm.Text = Format(Val(TxtMCgm.Text), "0.00")
            ' Any accepted TxtMC value leads into the TxtHM group at its grams box.
            TxtHMgm.Focus()
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank moves to TxtHMper, continuing the grams, percent, fix, pieces order.
            If Val(TxtHMgm.Text) = 0 Then TxtHMgm.Text = "" : TxtHMper.Focus() : Exit Sub
            TxtHMgm.Text = Format(Val(TxtHMgm.Text), "0.00")
            ' CmdView is enabled before Focus because a disabled control cannot take focus, so the
            ' call would do nothing. Every exit from the TxtHM group lands here, at the end of the
            ' entry route.
            CmdView.Enabled = True : CmdView.Focus()
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtHMfix. A value ends the route on CmdView, just as
            ' a value in TxtHMgm does.
            If Val(TxtHMper.Text) = 0 Then TxtHMper.Text = "" : TxtHMfix.Focus() : Exit Sub
            TxtHMper.Text = Format(Val(TxtHMper.Text), "0.00")
            CmdView.Enabled = True : CmdView.Focus()
        End If
    End Sub

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtMCfix. A value goes on to TxtHMgm, skipping the
            ' remaining TxtMC boxes.
            If Val(TxtMCper.Text) = 0 Then TxtMCper.Text = "" : TxtMCfix.Focus() : Exit Sub
            TxtMCper.Text = Format(Val(TxtMCper.Text), "0.00")
            TxtHMgm.Focus()
        End If
    End Sub

    Private Sub TxtWasPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPer_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtWasFix. A value jumps to TxtMCgm, the start of the
            ' next group.
            If Val(TxtWasPer.Text) = 0 Then TxtWasPer.Text = "" : TxtWasFix.Focus() : Exit Sub
            TxtWasPer.Text = Format(Val(TxtWasPer.Text), "0.00")
            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub TxtWasFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtWasPcs, the last alternative in the TxtWas group.
            If Val(TxtWasFix.Text) = 0 Then TxtWasFix.Text = "" : TxtWasPcs.Focus() : Exit Sub

            ' Same two-then-three-decimal rounding as TxtWasgm: "0.456" becomes "0.46", then
            ' "0.460".
            TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtMCpcs, the last TxtMC alternative.
            If Val(TxtMCfix.Text) = 0 Then TxtMCfix.Text = "" : TxtMCpcs.Focus() : Exit Sub
            TxtMCfix.Text = Format(Val(TxtMCfix.Text), "0.00")
            TxtHMgm.Focus()
        End If
    End Sub

    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = 13 Then
            ' Zero or blank falls through to TxtHMpcs, the last TxtHM alternative.
            If Val(TxtHMfix.Text) = 0 Then TxtHMfix.Text = "" : TxtHMpcs.Focus() : Exit Sub
            TxtHMfix.Text = Format(Val(TxtHMfix.Text), "0.00")
            CmdView.Enabled = True : CmdView.Focus()
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = 13 Then
            ' The pieces box is the last alternative, so there is no further fallback. It is
            ' blanked if zero or formatted otherwise, and focus always moves on to CmdView.
            If Val(TxtHMpcs.Text) = 0 Then TxtHMpcs.Text = "" Else TxtHMpcs.Text = Format(Val(TxtHMpcs.Text), "0.00")
            CmdView.Enabled = True : CmdView.Focus()
        End If
    End Sub

    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = 13 Then
            ' As with TxtHMpcs, focus leaves the group whatever was typed, here for TxtHMgm.
            If Val(TxtMCpcs.Text) = 0 Then TxtMCpcs.Text = "" Else TxtMCpcs.Text = Format(Val(TxtMCpcs.Text), "0.00")
            TxtHMgm.Focus()
        End If
    End Sub

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = 13 Then
            ' Zero gives a blank box and any other value gets the three-decimal form. Either way
            ' the TxtWas group is finished and focus goes to TxtMCgm.
            If Val(TxtWasPcs.Text) = 0 Then TxtWasPcs.Text = "" Else TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCW_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStProcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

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

    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        If e.KeyCode = 13 Then
            ' Closes the tag-range entry (TxtNode_Id, then TxtFrTagNo, then TxtToTagNo) by handing
            ' focus to CboBranch.
            CboBranch.Focus()
        End If
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
        If e.KeyCode = 13 Then
            ' Links the totals chain into the field groups. Enter here always starts the TxtWas
            ' group at its grams box.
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
        If e.KeyCode = 13 Then
            ' Part of the totals chain, which Enter walks one box at a time: TxtTotStWt,
            ' TxtTotStAmt, TxtTotDiaWt, TxtTotDiaAmt.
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
        If e.KeyCode = 13 Then
            ' Moves from the stone amount to the diamond weight, the midpoint of the totals chain.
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
        If e.KeyCode = 13 Then
            ' First hop of the totals chain. No value in these boxes is checked or reformatted on
            ' the way.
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

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is only minimised, not closed or disposed, so its controls keep their entered
        ' values for the next time it is shown. MainForm's picture is made visible again and
        ' ViewSet is called on it.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
        ' Clears the shortcut legend that Msf_Enter writes, so it does not linger once the date
        ' pickers are in use.
        LblHelp.Text = ""
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter in the from-date picker only moves to the to-date picker. The lot list is built
        ' from the to-date picker's Enter key.
        If e.KeyCode = Windows.Forms.Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            CmdView.Enabled = True
            ' Rebuilds CboLot from Lot rows whose LotNo appears in Taged with RDate inside the
            ' picked range. Rows whose de column is 'Y' are left out in both tables, and
            ' isnull(de,'') makes NULL count as not 'Y'. Both dates go into the SQL text in
            ' dd/MMM/yyyy form. If the from date is after the to date, BETWEEN matches nothing and
            ' the list holds only what FillComboBox adds itself. CmdView is enabled first, so
            ' viewing is possible once a range is chosen.
            CboLot = FillComboBox(CboLot, "Select LotNo Name,Null Code From Lot where lotno in(Select Distinct LotNo from Taged where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and  '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'') <>'Y')  and isnull(de,'') <>'Y' order by LotNo", TranCon, "ALL")
            ' Focus goes to the freshly filled lot list so the user can choose a lot straight
            ' away.
            CboLot.Focus()
        End If
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        ' Starts the tag-range entry: TxtNode_Id, then TxtFrTagNo, then TxtToTagNo, then
        ' CboBranch.
        If e.KeyCode = Windows.Forms.Keys.Enter Then TxtFrTagNo.Focus()
    End Sub

    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        If e.KeyCode = 13 Then TxtToTagNo.Focus()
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

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Compares the two date pickers on MainForm, not this form's DtpFrDate and DtpToDate.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is switched off before the message box. MsgBox keeps processing messages
            ' while it waits, so a still-running timer would keep ticking and open further boxes.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' Shows the key legend while the grid has focus. The keys themselves are not handled in
        ' these handlers.
        LblHelp.Text = "[D] SINGLE BARCODE PRINT [P] PRINT [F4] EXCEL POSTING [E] EDIT SALES RATE ONLY [B] BULK BARCODE PRINT "
    End Sub
End Class
