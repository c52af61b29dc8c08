' Drives keyboard entry and display for the tagged-report form: fields turn aqua on Enter and
' white on Leave through BackColorSk, and the Enter key moves focus along fixed chains of fields.
' The wastage, making-charge and hallmark groups each offer gram, percent, fixed and per-piece
' boxes. In each group a zero entry falls through to the next box, while a non-zero entry is
' formatted and skips to the next group, and the chain ends at the view button. Confirming the
' date range loads matching lot numbers into CboLot. Details reads the operator and photo for the
' grid's current row, and a timer ends the program when the main form's dates are out of order.
Imports System.Management
Imports System.Data.SqlClient
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Details returns at once while this is False, so it must be True before any row details are
    ''' read.
    ''' </summary>
    Dim DataFind As Boolean
    ''' <summary>
    ''' While this is False, CboLot_KeyPress leaves each keystroke unhandled so the combo box
    ''' receives it.
    ''' </summary>
    Dim StrPass As Boolean
    ''' <summary>
    ''' Enter handlers in this file call BackColorSk with 1 to highlight their control, and Leave
    ''' handlers call it with 0 to restore white.
    ''' </summary>
    Private Sub TxtBalPcs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBalPcs.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Marking every key press as handled throws away all typed characters, Backspace included, so
    ''' the balance-pieces box can take focus and be highlighted but cannot be typed into.
    ''' </summary>
    Private Sub TxtBalPcs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalPcs.KeyPress
        e.Handled = True
    End Sub
    Private Sub TxtPcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPcs.TextChanged

    End Sub
    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
    Private Sub TxtRate_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRate.TextChanged

    End Sub
    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
    Private Sub TxtGrsWt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtGrsWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged

    End Sub
    ''' <summary>
    ''' Sets BackColor through late binding on whatever object is passed, so the argument must
    ''' expose a BackColor property or the call fails at run time. Pattern 1 gives aqua, 2 gives
    ''' transparent, and any other value, including the 0 the Leave handlers pass, gives white; no
    ''' handler in this file passes 2.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If StrPass = False Then e.Handled() = False
    End Sub
    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles CboLot.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        ' F1 reloads the size list from SizeMaster, read with nolock and ordered by name, skipping
        ' rows whose active flag is 'N' (a null flag counts as active through isnull). Enter moves
        ' on to the pieces box, and every other key is ignored here.
        If Not (e.KeyCode = Keys.Enter) Then
            If e.KeyCode = Keys.F1 Then CboSize = FillComboBox(CboSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' order by SizeName", MainCon, "")
        Else
            TxtPcs.Focus()
        End If
    End Sub
    Private Sub TxtWasgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtWasgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasgm.KeyDown
        ' A zero, empty or non-numeric entry (Val returns 0 for all of these) clears the box and
        ' sends focus to the wastage percent box. Any other value is kept, and focus skips the
        ' remaining wastage boxes to reach the making-charge gram box.
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasgm.Text) = 0 Then
                TxtWasgm.Text = ""
                TxtWasPer.Focus()
            Else
                ' Rounds to two decimals and then shows three, so the third decimal is always
                ' zero: "2.3456" formats to "2.35", Val gives 2.35, and the box shows "2.350". Val
                ' also drops trailing text, so "4kg" becomes "4.000".
                TxtWasgm.Text = Format(Val(Format(Val(TxtWasgm.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMCgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCgm.KeyDown
        ' Same fall-through as the wastage boxes. Zero moves to making-charge percent, while a
        ' non-zero value is shown with two decimals ("5" becomes "5.00") and focus jumps to the
        ' hallmark gram box.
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
    Private Sub TxtHMgm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMgm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMgm.KeyDown
        ' Hallmark gram is the last group of the chain. A non-zero value enables and focuses the
        ' view button, while zero hands over to the hallmark percent box.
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
    Private Sub TxtHMper_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtHMper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMper.KeyDown
        ' Zero falls through to the hallmark fixed box, while a non-zero value ends entry at the
        ' view button.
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
    Private Sub TxtMCper_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCper.KeyDown
        ' Zero falls through to the making-charge fixed box, while a non-zero value skips to the
        ' hallmark gram box.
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
    Private Sub TxtWasPer_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPer.KeyDown
        ' Zero falls through to the wastage fixed box. A non-zero value is shown with two
        ' decimals, unlike the gram, fixed and per-piece wastage boxes, which show three, and
        ' focus skips to the making-charge gram box.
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
    Private Sub TxtWasFix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasFix.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasFix.Text) = 0 Then
                TxtWasFix.Text = ""
                TxtWasPcs.Focus()
            Else
                ' Same rounding as the wastage gram box: the value is cut to two decimals and then
                ' displayed with three.
                TxtWasFix.Text = Format(Val(Format(Val(TxtWasFix.Text), "0.00")), "0.000")
                TxtMCgm.Focus()
            End If
        End If
    End Sub
    Private Sub TxtMCfix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtMCfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCfix.KeyDown
        ' Zero falls through to the making-charge per-piece box, while a non-zero value moves on
        ' to the hallmark gram box.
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
    Private Sub TxtHMfix_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMfix.KeyDown
        ' Zero falls through to the hallmark per-piece box, while a non-zero value enables and
        ' focuses the view button.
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
    Private Sub TxtHMpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtHMpcs.KeyDown
        ' This is the last hallmark box, so Enter always enables and focuses the view button,
        ' whether the box was cleared for zero or formatted with two decimals.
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
    Private Sub TxtMCpcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMCpcs.KeyDown
        ' This is the last making-charge box. After clearing or formatting, focus always goes to
        ' the hallmark gram box, so the hallmark group is reached even when all four making-charge
        ' boxes are zero.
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
    Private Sub TxtWasPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWasPcs.KeyDown
        ' This is the last wastage box. It is cleared, or rounded to two decimals and shown with
        ' three, and focus then always moves to the making-charge gram box.
        If e.KeyCode = Keys.Enter Then
            If Val(TxtWasPcs.Text) = 0 Then
                TxtWasPcs.Text = ""
            Else
                TxtWasPcs.Text = Format(Val(Format(Val(TxtWasPcs.Text), "0.00")), "0.000")
            End If

            TxtMCgm.Focus()
        End If
    End Sub
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Despite the name, this handler and the Leave handler below are both wired to TxtPurCost.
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
    Private Sub TxtHMpcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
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
    Private Sub TxtMCpcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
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
    ''' This handler is wired to TxtToTagNo, and so is the TxtTagNo_Leave handler further down.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToTagNo.KeyDown
        ' After the tag-number range, focus passes to the party box.
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        End If
    End Sub
    Private Sub TxtTagNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotDiaAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtTotDiaAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotDiaAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasgm.Focus()
        End If
    End Sub
    Private Sub TxtTotDiaAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotDiaAmt.Leave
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
    Private Sub TxtTotStAmt_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTotStAmt.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtTotStWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotStWt.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' The stone and diamond totals form their own chain: stone weight, stone amount, diamond
    ''' weight, diamond amount, then the wastage gram box.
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
    Private Sub TxtWasPcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so its fields and loaded data stay in place
        ' for when it is restored. The main form's Picture1 is shown again, and ViewSet is called
        ' last.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub DtpFrDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.Enter
    End Sub
    ''' <summary>
    ''' Enter on the from-date moves to the to-date, and Enter there enables viewing and loads the
    ''' lot list.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpToDate.Enter
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            ' Lists each lot number that has at least one Taged row with RDate between the two
            ' pickers (BETWEEN includes both ends) and that is not flagged 'Y' in de in either
            ' Taged or Lot. Only the date part of each picker goes into the SQL text, and the
            ' query runs on TranCon with "ALL" passed to FillComboBox.
            CboLot = FillComboBox(CboLot, "Select LotNo Name,Null Code From Lot where lotno in(Select Distinct LotNo from Taged where RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") _
                                            & "' and  '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(de,'') <>'Y')  and isnull(de,'') <>'Y' order by LotNo", TranCon, "ALL")
            CboLot.Focus()
        End If
    End Sub
    Private Sub TxtNode_Id_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Node id, from-tag and to-tag numbers are entered in that order, and the to-tag box then
    ''' passes focus to the party box.
    ''' </summary>
    Private Sub TxtNode_Id_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNode_Id.KeyDown
        If e.KeyCode = Keys.Enter Then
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
    Private Sub TxtLotPcs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtLotPcs.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub TxtNode_Id_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNode_Id.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Checks the main form's two date pickers on each tick. Once the from date is later than
        ' the to date, the timer is stopped before the modal message box opens, so ticks raised
        ' while it waits cannot stack more messages. End then stops the whole application at once,
        ' without the usual form closing events.
        If (MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value) Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    ''' <summary>
    ''' Shows the operator name and photo for the grid's current row. It needs DataFind set and at
    ''' least ten grid columns, because it reads the TagID, PlusDate and PictPath columns by name.
    ''' </summary>
    Private Sub Details()
        If DataFind = False Then Exit Sub
        If Msf.Cols.Count < 10 Then Exit Sub
        With Msf
            ' Cleared first, so the label stays blank when no matching row is found or the lookup
            ' raises an error.
            LblOperator.Text = ""
            ' From here on, any error is skipped and the next statement runs, for example a failed
            ' query that leaves DR unset or an image that cannot be loaded. As a result, this
            ' method does not pass errors to its caller.
            On Error Resume Next
            Dim DR As SqlDataReader
            ' Finds the Taged row for this TagID and PlusDate, ignoring rows flagged 'Y' in de,
            ' with any quotes in the tag id doubled so they stay inside the SQL literal. The
            ' subquery takes the first operator name in MainDB whose code equals the row's
            ' UpStaff.
            DR = SKDATA("Select (select top 1 OperName from " & MainDB & ".Dbo.Operator where Oper_Code=D.UpStaff) OperName,* from Taged D where TagID='" & Replace(Trim(.Item(.Row, "TagID") & ""), "'", "''") & "' and isnull(de,'')<>'Y' and RDate='" & SKDateReturn(Trim(.Item(.Row, "PlusDate") & "")) & "' ", TranCon)
            If DR.Read Then
                LblOperator.Text = Trim(DR!OperName & "")
            End If
            ' The default picture is loaded before the path checks, so the previous row's photo is
            ' replaced even when a later step fails and is skipped.
            PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            ' An empty picture path keeps the default image.
            Dim Str As String = Trim(.Item(.Row, "PictPath") & "")
            If Trim(Str) <> "" Then
                ' Dir returns the file name when the picture exists in the folder typed in
                ' TxtPictPath, and an empty string otherwise. The load below uses a forward slash
                ' where this check uses a backslash, and Windows paths accept either, so both
                ' refer to the same file.
                If Dir(Trim(TxtPictPath.Text) & "\" & Trim(Str), FileAttribute.Normal) <> "" Then
                    PhotoPicture.Load(Trim(TxtPictPath.Text) & "/" & Trim(Str))
                Else
                    PhotoPicture.Load(SKCurDir & "\sksun.jpg")
                End If
            Else
                PhotoPicture.Load(SKCurDir & "\sksun.jpg")
            End If

        End With
    End Sub
End Class
