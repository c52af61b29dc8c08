' Keyboard-driven data entry for a transfer-received form, covering the tag-range, stone/diamond
' total and wastage text boxes, two date pickers, a grid and a timer. Pressing Enter in a field
' moves focus to a fixed next control, which forms chains such as TxtNode_Id → TxtFrTagNo →
' TxtToTagNo → CboToBranch and TxtTotStWt → TxtTotStAmt → TxtTotDiaWt → TxtTotDiaAmt → TxtWasgm.
' The Enter and Leave handlers call BackColorSk, passing 1 when a field gains focus and 0 when it
' loses it, so each field's state is set on entry and reset on exit. LblHelp shows the grid's key
' commands while Msf has focus, and it is cleared when the from-date picker gets focus. A timer
' checks the main form's date pair and the DateValid flag on every tick and can end the whole
' program or close this form.
Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared with SkTimer_Tick, and no code here assigns it. As a Boolean it starts False, so
    ''' every tick closes the form until something sets it to True.
    ''' </summary>
    Dim DateValid As Boolean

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
    ''' Enter here ends the tag-range chain and hands focus to the branch combo box.
    ''' </summary>
    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then CboToBranch.Focus()
    End Sub

    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Enter with 1 and Leave with 0 are paired for each field. A field that gets only one of the
    ''' two handlers, like TxtWasgm, keeps whatever state BackColorSk last gave it.
    ''' </summary>
    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtWasgm.Focus()
    End Sub

    Private Sub TxtTotDiaAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotDiaWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotDiaWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTotDiaAmt.Focus()
    End Sub

    Private Sub TxtTotDiaWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStAmt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTotDiaWt.Focus()
    End Sub

    Private Sub TxtTotStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotStWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotStWt.KeyDown
        If e.KeyCode = Keys.Enter Then TxtTotStAmt.Focus()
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
    ''' Exit does not close the form. It minimizes it, so the instance and its entered values stay
    ''' alive, and it then restores the main form's picture and view through ViewSet.
    ''' </summary>
    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    ''' <summary>
    ''' Clears the grid's key hints that Msf_Enter writes, so they do not stay visible outside the
    ''' grid.
    ''' </summary>
    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
            LblHelp.Text = ""
    End Sub

    ''' <summary>
    ''' Enter steps from the from-date to the to-date picker and then to TxtBillNo.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter

    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then TxtBillNo.Focus()
    End Sub

    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub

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

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The check runs when the main form's from-date is later than its to-date. The timer is
        ' disabled before MsgBox because the modal box keeps processing messages, and further
        ' ticks could otherwise stack up more boxes. End then stops the entire process, not just
        ' this form.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
        ' This runs only when the date check above passes.
        If DateValid = False Then Me.Close()
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
            ' Shows the single-key commands that are available while the grid has focus.
            LblHelp.Text = "[D] SINGLE BARCODE PRINT [P] PRINT [F4] EXCEL POSTING [E] EDIT SALES RATE ONLY [B] BULK BARCODE PRINT "
    End Sub

End Class
