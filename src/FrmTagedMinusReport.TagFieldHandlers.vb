' Event handlers for the tag report form that run keyboard entry: each field turns aqua while it
' has focus and white when it loses it, and pressing Enter moves focus along a fixed chain of
' fields. The wastage, making-charge and hallmark groups each offer per-gram, percent, fixed and
' per-piece boxes. Pressing Enter in a box with a nonzero value formats it and skips the rest of
' its group, so normally only one box per group holds a value. A zero or non-numeric value blanks
' the box and falls through to the next box in the same group. The chain ends at CmdView, which is
' enabled on the way. A timer compares two dates on MainForm and ends the application when the
' from date is later than the to date.
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flag read only by CboLot_KeyPress; when it is False that handler lets the typed key through
    ''' to the combo box.
    ''' </summary>
    Dim StrPass As Boolean
    ''' <summary>
    ''' These boxes are declared WithEvents in this part of the class so the Handles clauses below
    ''' can bind their Enter, KeyDown and Leave events.
    ''' </summary>
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Enter handlers pass pattern 1 to BackColorSk, and the matching Leave handlers pass 0, so
    ''' only the focused field is shown in aqua.
    ''' </summary>
    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Marking every key press as handled discards each typed character, so the balance pieces
        ' box cannot be edited from the keyboard.
        e.Handled = True
    End Sub


    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged
    End Sub
    ''' <summary>
    ''' Sets the background through late binding on an Object parameter, so any control with a
    ''' BackColor property works and the call is resolved at run time. Pattern 1 gives aqua, 2 gives
    ''' transparent, and any other value, including the 0 the Leave handlers pass, gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        ' Handled is False by default, so when StrPass is False the key reaches the combo box as
        ' usual.
        If StrPass = False Then e.Handled = False
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub CboLot_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged


    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' KeyCode 13 is the Enter key (Keys.Enter); the same test starts every KeyDown handler in
        ' this class.
        If e.KeyCode = 13 Then
            CboOrderNo.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then

        End If
    End Sub

    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = 13 Then

        End If

    End Sub

    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        If e.KeyCode = 13 Then

            ' Val reads the leading number and returns 0 for empty or non-numeric text. A zero
            ' therefore means no wastage per gram, so the box is cleared and focus goes to the
            ' percent box instead.
            If Val(TxtWasgm.Text) = 0 Then
                TxtWasgm.Text = ""
                TxtWasPer.Focus()
            Else
                ' Rounds to two decimals, then shows three places: "2.456" becomes "2.46" and then
                ' "2.460". Focus then skips the rest of the wastage group and goes straight to
                ' making charge.
                TxtWasgm.Text = Format(Val(Format(Val(TxtWasgm.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = 13 Then
            ' Making charge per gram follows the same pattern: zero falls through to the percent
            ' box, and a value is stored with two decimals before focus jumps to the hallmark
            ' group.
            If Val(TxtMCgm.Text) = 0 Then
                TxtMCgm.Text = ""
                TxtMCper.Focus()
            Else
                TxtMCgm.Text = Format(Val(TxtMCgm.Text), "0.00")
                TxtHMgm.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = 13 Then
            ' If the hallmark per-gram value is zero, focus moves to the hallmark percent box. If
            ' it is nonzero, the entry is complete and CmdView is enabled and focused.
            If Val(TxtHMgm.Text) = 0 Then
                TxtHMgm.Text = ""
                TxtHMper.Focus()
            Else
                TxtHMgm.Text = Format(Val(TxtHMgm.Text), "0.00")
                ' CmdView must be enabled before Focus, because a disabled button cannot take
                ' focus.
                CmdView.Enabled = True
                CmdView.Focus()
            End If
        End If
    End Sub

    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = 13 Then
            ' Second hallmark option: zero goes on to the fixed amount, and a value finishes entry
            ' at CmdView.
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
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = 13 Then
            ' Second making-charge option: zero goes on to the fixed amount, and a value such as
            ' "5" is stored as "5.00" before focus moves to hallmark per gram.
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

    Private Sub TxtWasPer_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        If e.KeyCode = 13 Then
            ' Second wastage option: zero goes on to the fixed wastage box, and a value is shown
            ' with two decimals and moves on to making charge.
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

    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                ' Uses the same round-then-pad formatting as TxtWasgm, so "1.005" keeps two
                ' decimals of precision and is shown with three places.
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If

    End Sub


    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = 13 Then
            ' Third making-charge option: zero falls through to the per-piece box, and a value
            ' moves on to the hallmark group.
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
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = 13 Then
            ' Third hallmark option: zero falls through to the per-piece box, and a value ends
            ' entry at CmdView.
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
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = 13 Then
            ' The per-piece box is the last hallmark option, so zero only blanks it and is not
            ' redirected.
            If Val(TxtHMpcs.Text) = 0 Then
                TxtHMpcs.Text = ""
            Else
                TxtHMpcs.Text = Format(Val(TxtHMpcs.Text), "0.00")
            End If
            ' Whether or not a value was given, entry ends here and CmdView is enabled and
            ' focused.
            CmdView.Enabled = True
            CmdView.Focus()
        End If

    End Sub

    Private Sub TxtMCpcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = 13 Then
            ' Last making-charge option: zero blanks the box, and either way focus continues to
            ' the hallmark group.
            If Val(TxtMCpcs.Text) = 0 Then
                TxtMCpcs.Text = ""
            Else
                TxtMCpcs.Text = Format(Val(TxtMCpcs.Text), "0.00")
            End If
            TxtHMgm.Focus()
        End If
    End Sub

    Private Sub TxtWasPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = 13 Then
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                ' Shown with three places after rounding to two, like the other wastage amounts.
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If
            ' Last wastage option, so focus moves to making charge whether or not a value was
            ' entered.
            TxtMCgm.Focus()
        End If
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtBalPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtBalWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtBalWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalWt.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub TxtHMfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLessWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLessWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNetWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNetWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtOrdRepNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrdRepNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusPcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtPlusWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtPlusWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPlusWt.Leave
        Call BackColorSk(sender, 0)
    End Sub



    ''' <summary>
    ''' Despite its name, this handler and TxtTagNo_Leave are bound to TxtToTagNo.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Enter
        Call BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' The tag range chain is node id, then from tag, then to tag, then net weight.
    ''' </summary>
    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        If e.KeyCode = 13 Then
            TxtNetWt.Focus()
        End If
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' End of the stone and diamond totals chain; Enter moves into the wastage group.
    ''' </summary>
    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
        If e.KeyCode = 13 Then
            TxtWasgm.Focus()
        End If
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Diamond weight leads to diamond amount.
    ''' </summary>
    Private Sub TxtTotDiaWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaWt.KeyDown
        If e.KeyCode = 13 Then
            TxtTotDiaAmt.Focus()
        End If
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Stone amount leads to diamond weight, continuing the chain that starts at stone weight.
    ''' </summary>
    Private Sub TxtTotStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStAmt.KeyDown
        If e.KeyCode = 13 Then
            TxtTotDiaWt.Focus()
        End If
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' First of the totals chain: stone weight, stone amount, diamond weight, diamond amount, then
    ''' wastage.
    ''' </summary>
    Private Sub TxtTotStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWt.KeyDown
        If e.KeyCode = 13 Then
            TxtTotStAmt.Focus()
        End If
    End Sub
    Private Sub TxtTotStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        Call BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Closing the report minimizes the form instead of closing it, so the form and its entered
    ''' values stay in memory while MainForm's picture is shown again and MainForm.ViewSet is
    ''' called.
    ''' </summary>
    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub DtpFrDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter

    End Sub

    ''' <summary>
    ''' Date range entry: Enter on the from date moves to the to date.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If

    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter

    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            ' Completing the date range enables CmdView at once, so a report can be viewed before
            ' the optional filters that follow are filled in.
            CmdView.Enabled = True
            CboPCounter.Focus()
        End If
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the node id box starts the tag range chain.
    ''' </summary>
    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        If e.KeyCode = 13 Then
            TxtFrTagNo.Focus()
        End If

    End Sub

    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub TxtFrTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        If e.KeyCode = 13 Then
            TxtToTagNo.Focus()
        End If
    End Sub


    Private Sub TxtFrTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Leave
        Call BackColorSk(sender, 0)

    End Sub

    Private Sub TxtNode_Id_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Checks the two date pickers on MainForm, not this form's own pickers.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box opens, because a Windows Forms timer
            ' keeps ticking during the modal box and would otherwise open it again.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

End Class
