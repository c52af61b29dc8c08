' Handles keyboard navigation and focus highlighting for a report form's filter and charge fields.
' The Enter handlers that do anything paint their control Aqua through BackColorSk, and every
' Leave handler paints it White, so the focused field stands out. KeyDown handlers move focus on
' the Enter key along fixed chains: stone and diamond totals lead into three charge groups (Was,
' MC, HM). Each group has gram, percent, fixed and piece boxes, and a non-zero entry skips the
' rest of its group, with the HM group ending on CmdView. Finishing the date range fills CboLot
' from the database, and SkTimer ends the program when MainForm's From date passes its To date.
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level flag read by CboLot_KeyPress; while it is False, typed keys reach the lot combo
    ''' box normally.
    ''' </summary>
    Dim StrPass As Boolean
    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Setting Handled on every KeyPress discards each typed character, so the user cannot type
    ''' into the balance-pieces box.
    ''' </summary>
    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged
    End Sub
    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged
    End Sub
    ''' <summary>
    ''' Shared highlight helper. Pattern 1 gives Aqua (used on Enter), 2 gives Transparent, and any
    ''' other value, such as the 0 the Leave handlers pass, gives White.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            ' Str is typed Object, so backcolor is resolved by late binding at run time; any
            ' control with a BackColor property works, and the call fails only when the object has
            ' none.
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Handled is forced to False only while StrPass is False, so the combo box keeps the
    ''' keystroke. When StrPass is True, Handled keeps the value it arrived with.
    ''' </summary>
    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If StrPass = False Then
            e.Handled = False
        End If
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged

    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the stock-group list. The F1 branch is matched but performs no action.
    ''' </summary>
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
        End If
    End Sub


    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the size combo straight to the pieces box.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtPcs.Focus()
        End If
    End Sub

    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' First box of the Was group. A zero or blank gram value sends the user on to the percent box;
    ''' any non-zero value is normalised and skips the percent, fixed and piece boxes by jumping to
    ''' the MC group.
    ''' </summary>
    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads only the leading number, so "", "abc" and "0.00" all count as zero and the
            ' box is cleared rather than left showing a zero. "12abc" counts as 12.
            If Val(TxtWasgm.Text) = 0 Then
                TxtWasgm.Text = ""
                TxtWasPer.Focus()
            Else
                ' The value is rounded to two decimals and then shown with three, so the last
                ' digit is always 0. For example, "12.3456" becomes "12.35", then 12.35, then
                ' "12.350".
                TxtWasgm.Text = Format(Val(Format(Val(TxtWasgm.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If

        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' First box of the MC group. Zero falls through to the MC percent box; a non-zero value skips
    ''' the rest of the group and goes to HM grams.
    ''' </summary>
    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtMCgm.Text) = 0 Then
                TxtMCgm.Text = ""
                TxtMCper.Focus()
            Else
                ' MC and HM values are shown with two decimals, unlike the three used for the Was
                ' gram, fixed and piece boxes. For example, "7" becomes "7.00".
                TxtMCgm.Text = Format(Val(TxtMCgm.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' First box of the HM group, the last group in the chain. A non-zero value finishes data
    ''' entry, and zero moves on to the HM percent box.
    ''' </summary>
    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then

            If Val(TxtHMgm.Text) = 0 Then
                TxtHMgm.Text = ""
                TxtHMper.Focus()
            Else
                TxtHMgm.Text = Format(Val(TxtHMgm.Text), "0.00")
                ' CmdView is enabled before it takes focus, so the report can be run as soon as
                ' any HM value has been entered.
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Second HM option. Zero moves on to the fixed amount; a non-zero percent ends entry on
    ''' CmdView, as HM grams does.
    ''' </summary>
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

    Private Sub TxtMCper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Second MC option. Zero moves on to MC fixed; a non-zero percent skips the rest of the group
    ''' and goes to HM grams.
    ''' </summary>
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

    Private Sub TxtWasPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Runs for TxtWasPer through its Handles clause despite the KeyDown1 name. Zero moves on to
    ''' Was fixed; a non-zero percent gets two decimals and jumps to MC grams.
    ''' </summary>
    Private Sub TxtWasPer_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasPer.Text) = 0 Then
                TxtWasPer.Text = ""
                TxtWasFix.Focus()
            Else
                TxtWasPer.Text = Format(Val(TxtWasPer.Text), "0.00")
                TxtMCgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtWasFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Third Was option. Zero falls through to Was pieces; a non-zero value goes to MC grams.
    ''' </summary>
    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                ' Uses the same two-then-three decimal formatting as the gram box. For example,
                ' "5" becomes "5.00", then "5.000".
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Third MC option. Zero falls through to MC pieces; a non-zero fixed amount goes to HM grams.
    ''' </summary>
    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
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


    Private Sub TxtHMfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Third HM option. Zero falls through to HM pieces; a non-zero value enables CmdView and
    ''' focuses it.
    ''' </summary>
    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtHMfix.Text) = 0 Then
                TxtHMfix.Text = ""
                TxtHMpcs.Focus()
            Else
                TxtHMfix.Text = Format(Val(TxtHMfix.Text), "0.00")
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Last box of the whole chain. Whatever is entered, zero or not, CmdView is enabled and
    ''' focused, so the user always reaches it from here.
    ''' </summary>
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtHMpcs.Text) = 0 Then
                TxtHMpcs.Text = ""
            Else
                TxtHMpcs.Text = Format(Val(TxtHMpcs.Text), "0.00")
            End If
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub


    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Last MC option. The value is cleared or normalised, and focus always moves on to the HM
    ''' group.
    ''' </summary>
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

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Last Was option. The value is cleared or given three decimals as in Was grams, and focus
    ''' always moves on to the MC group.
    ''' </summary>
    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If
            TxtMCgm.Focus()
        End If
    End Sub


    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to TxtPurCost through its Handles clause, as is the
    ''' Leave handler below.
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

    ''' <summary>
    ''' Bound to TxtToTagNo through its Handles clause; the TxtTagNo_Leave handler below is bound to
    ''' the same box.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' End of the tag-range chain (node id, from tag, to tag); Enter hands focus to the
    ''' order-number combo box.
    ''' </summary>
    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboOrderNo.Focus()
        End If
    End Sub
    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Last of the stone and diamond totals; Enter leads into the Was group at its gram box.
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

    ''' <summary>
    ''' Diamond weight leads to diamond amount.
    ''' </summary>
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


    ''' <summary>
    ''' Stone amount leads to diamond weight.
    ''' </summary>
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

    ''' <summary>
    ''' Start of the totals chain: stone weight, stone amount, diamond weight, diamond amount, then
    ''' the charge groups.
    ''' </summary>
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
    ''' Exit does not close or dispose this form. It shows MainForm.Picture1, minimizes this window
    ''' so its entered values stay in place, and then calls MainForm.ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub

    ''' <summary>
    ''' Neither date picker is highlighted on Enter, unlike the text and combo fields.
    ''' </summary>
    Private Sub DtpFrDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter

    End Sub

    ''' <summary>
    ''' Enter moves from the From date to the To date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter

    End Sub

    ''' <summary>
    ''' Confirming the To date enables CmdView and reloads the lot list for the chosen range before
    ''' handing focus to CboLot.
    ''' </summary>
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            ' The query lists lots that have Taged rows with RDate inside the inclusive range.
            ' Rows whose de is 'Y' are excluded from both Taged and Lot, and isnull makes a NULL
            ' de count as not 'Y'. The dates are written as dd/MMM/yyyy text, and the month
            ' abbreviation follows the current culture. FillComboBox's result replaces CboLot.
            CboLot = FillComboBox(CboLot, "Select LotNo Name,Null Code From Lot where lotno in(Select Distinct LotNo from Taged where RDate between '" + Format(DtpFrDate.Value, "dd/MMM/yyyy") + "' and  '" + Format(DtpToDate.Value, "dd/MMM/yyyy") + "' and isnull(de,'') <>'Y')  and isnull(de,'') <>'Y' order by LotNo", TranCon, "ALL")
            CboLot.Focus()

        End If
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the node id to the From tag number, starting the tag-range chain.
    ''' </summary>
    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFrTagNo.Focus()
        End If
    End Sub

    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrTagNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToTagNo.Focus()
        End If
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
    ''' On each tick, MainForm's own date pickers are compared. Equal dates pass, and only a From
    ''' date later than the To date triggers the shutdown.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box appears; otherwise further ticks could
            ' occur while the modal box is waiting and raise the message again.
            SkTimer.Enabled = False
            ' After the "License Expired" message is dismissed, End stops the whole program at
            ' once, without running the forms' normal closing events.
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
