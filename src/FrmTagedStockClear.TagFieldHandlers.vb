' Handles keyboard flow and focus colouring for the tag-clearing form's input fields. Each Enter
' handler calls BackColorSk to turn the field aqua, and each Leave handler turns it back to white.
' KeyDown handlers move focus along fixed chains when Enter is pressed. Wastage (Was), making
' charge (MC) and hallmark (HM) each have four entry styles tried in the order gm, per, fix, pcs:
' the first non-zero value is formatted and focus jumps to the next group, and the hallmark group
' ends by enabling and focusing CmdView. A timer ends the application when the main form's
' from-date is later than its to-date.
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read only by CboLot_KeyPress. As a Boolean field it starts out False, so CboLot's keystrokes
    ''' are explicitly passed through until something sets it True.
    ''' </summary>
    Dim StrPass As Boolean
    ''' <summary>
    ''' These are declared WithEvents so that the Handles clauses further down can bind to them.
    ''' Assigning a different TextBox to one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents TxtTotDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtToTagNo As System.Windows.Forms.TextBox

    Private Sub TxtBalPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        ' Pattern 1 turns the box aqua while it has focus, and TxtBalPcs_Leave later resets it
        ' with pattern 0.
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtBalPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        ' Marking every KeyPress as handled drops each typed character, so the balance-pieces box
        ' shows its value but typing cannot change it.
        e.Handled = True
    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGrsWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged
    End Sub

    ''' <summary>
    ''' Str is an Object, so the backcolor assignment is resolved at run time and works for any
    ''' control passed as sender. Pattern 1 gives aqua, 2 gives transparent, and any other value
    ''' gives white. Every Leave handler in this file passes 0.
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
        ' Only the False case is acted on. When StrPass is True, Handled is left as the event
        ' delivered it.
        If Not StrPass Then
            e.Handled = False
        End If
    End Sub

    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' Enter moves to the order number combo. The F1 branch currently takes no action.
        If e.KeyCode = Keys.Enter Then
            CboOrderNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
        End If
    End Sub
    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' This is the first of the wastage alternatives (gm, per, fix, pcs). A zero entry passes the
    ''' user on to the next alternative, and a non-zero entry ends the wastage group and moves to
    ''' making charge.
    ''' </summary>
    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val returns 0 for blank text or text that does not start with a number, so "", "0"
            ' and "abc" all clear the box and move to the wastage percent field.
            If Val(TxtWasgm.Text) = 0 Then
                TxtWasgm.Text = ""
                TxtWasPer.Focus()
            Else
                ' The value is rounded to two decimals first and then shown with three, so the
                ' third decimal is always 0. For example, "1.2345" becomes "1.23", then 1.23, and
                ' finally "1.230".
                TxtWasgm.Text = Format(Val(Format(Val(TxtWasgm.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)

    End Sub
    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero making charge per gram clears the box and offers the percent alternative.
            ' Otherwise it is shown with two decimals, for example "12.5" becomes "12.50", and
            ' focus skips the other making charge styles and goes to hallmark grams.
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
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A non-zero hallmark per gram completes the entry sequence. CmdView is enabled and
            ' focused, and the remaining hallmark styles are skipped.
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
    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero hallmark percent falls through to the fixed hallmark amount.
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
    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero making charge percent falls through to the fixed amount. A non-zero value
            ' goes straight on to the hallmark group.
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
        If e.KeyCode = Keys.Enter Then
            ' A zero wastage percent falls through to fixed wastage. A non-zero value is shown
            ' with two decimals and moves on to making charge grams.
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
        If e.KeyCode = Keys.Enter Then
            ' A zero fixed wastage falls through to wastage per piece. A non-zero value uses the
            ' same two-then-three decimal formatting as wastage grams.
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero fixed making charge falls through to making charge per piece.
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
    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero fixed hallmark falls through to hallmark per piece.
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
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This is the last hallmark alternative, so focus reaches CmdView whether or not a
            ' value was entered. A zero only clears the box.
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
    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This is the last making charge alternative, so focus moves to hallmark grams for
            ' either a zero or a non-zero value.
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
    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' This is the last wastage alternative. A zero clears the box, a non-zero value gets
            ' the three-decimal format, and focus always moves on to making charge grams.
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If
            TxtMCgm.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The Leave handlers from here on pass pattern 0, so whichever field lost focus is painted
    ''' white whether or not an Enter handler had coloured it.
    ''' </summary>
    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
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
    ''' <summary>
    ''' Despite its name, this handler is wired to TxtToTagNo's Enter event. The Leave handler below
    ''' is wired the same way.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        ' Enter on the to-tag number moves to net weight, which ends the node, from-tag and to-tag
        ' chain.
        If e.KeyCode = Keys.Enter Then
            TxtNetWt.Focus()
        End If
    End Sub
    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' The totals fields form a chain for the Enter key: stone weight, stone amount, diamond
    ''' weight, diamond amount, then wastage grams, where the wastage, making charge and hallmark
    ''' sequence begins.
    ''' </summary>
    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub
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

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so the instance and the values in its fields
        ' remain for the next time it is shown. The main form's picture is made visible and its
        ' ViewSet is called afterwards.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter on the from-date moves to the to-date.
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Finishing the date range enables CmdView straight away, before any other field is
            ' filled, and moves focus to the counter combo.
            CmdView.Enabled = True
            Me.CboPCounter.Focus()
        End If
    End Sub
    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        ' The value 13 is the key code of Keys.Enter, so this behaves like the other Enter checks
        ' and moves to the from-tag number.
        If e.KeyCode = 13 Then
            TxtFrTagNo.Focus()
        End If
    End Sub
    Private Sub TxtFrTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtFrTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToTagNo.Focus()
        End If
    End Sub
    Private Sub TxtFrTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrTagNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNode_Id_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' This reads the main form's date pickers, not this form's, and checks them on every tick
        ' while the timer is enabled.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box appears because a modal MsgBox still
            ' pumps messages, and further ticks would otherwise open more boxes. After the
            ' message, End stops the whole process at once without running the forms' closing
            ' events.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
