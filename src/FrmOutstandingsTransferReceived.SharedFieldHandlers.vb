' Wires the focus, key and change events of the outstanding-transfer receipt screen to a few
' shared handlers. Entering a field calls BackColorSk with 1 and leaving calls it with 0, and the
' two Handles lists differ, so some controls get only one of the two calls. Enter either walks the
' tab order or jumps to a fixed control: the dates after the party, View after the bill numbers,
' and the receiving party after the bill grid. That last jump is the route from the list
' CmdView_Click loads into Msf to choosing who takes the bills. F4 exports whichever grid has
' focus.
Partial Public Class FrmOutstandingsTransferReceived
    Inherits System.Windows.Forms.Form

    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboDepartment.Enter, CboDivision.Enter, CboLot.Enter, CboPCounter.Enter, CboProName.Enter, CboSize.Enter, CboSubProName.Enter, CmbParty.Enter, TxtBalPcs.Enter, TxtBalWt.Enter, TxtBillNo.Enter, TxtHMfix.Enter, TxtHMgm.Enter, TxtHMpcs.Enter, TxtHMper.Enter, TxtLotPcs.Enter, TxtLotWt.Enter, TxtMCfix.Enter, TxtMCgm.Enter, TxtMCpcs.Enter, TxtMCper.Enter, TxtPlusPcs.Enter, TxtPlusWt.Enter, TxtPurCost.Enter, TxtTagNo.Enter, TxtWasFix.Enter, TxtWasPcs.Enter, TxtWasPer.Enter, TxtWasgm.Enter, cboOnlineType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave, CboDepartment.Leave, CboDivision.Leave, CboLot.Leave, CboPCounter.Leave, CboProName.Leave, CboSize.Leave, CboSubProName.Leave, CboTagType.Leave, CmbParty.Leave, CmbPartyP.Leave, Msf.Leave, TxtBalPcs.Leave, TxtBalWt.Leave, TxtBillNo.Leave, TxtGrsWt.Leave, TxtHMfix.Leave, TxtHMgm.Leave, TxtHMpcs.Leave, TxtHMper.Leave, TxtLessWt.Leave, TxtLotWt.Leave, TxtMCfix.Leave, TxtMCgm.Leave, TxtMCpcs.Leave, TxtMCper.Leave, TxtNetWt.Leave, TxtOrdRepNo.Leave, TxtPcs.Leave, TxtPlusPcs.Leave, TxtPlusWt.Leave, TxtPurCost.Leave, TxtRate.Leave, TxtRateId.Leave, TxtTagNo.Leave, cboOnlineType.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves on to the next field.</summary>
    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown, CboProName.KeyDown, CboSize.KeyDown, CboSubProName.KeyDown, TxtBarTagNo.KeyDown, TxtHMfix.KeyDown, TxtHMgm.KeyDown, TxtHMpcs.KeyDown, TxtHMper.KeyDown, TxtMCfix.KeyDown, TxtMCgm.KeyDown, TxtMCpcs.KeyDown, TxtMCper.KeyDown, TxtTagNo.KeyDown, TxtWasFix.KeyDown, TxtWasPcs.KeyDown, TxtWasgm.KeyDown
        ' The SelectNextControl flags visit only tab stops, go into containers and wrap, so Enter
        ' on the last field returns to the first.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>The changes that nothing further hangs on.</summary>
    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged, CboDepartment.SelectedIndexChanged, CboDivision.SelectedIndexChanged, CboLot.SelectedIndexChanged, CboProName.SelectedIndexChanged, CboRecdType.SelectedIndexChanged, CboToBranch.SelectedIndexChanged, CboTransport.SelectedIndexChanged, CmbParty.SelectedIndexChanged, CmbPartyP.SelectedIndexChanged, cboOnlineType.SelectedIndexChanged, DtpFrDate.ValueChanged, Label1.Click, Label11.Click, Label29.Click, Label5.Click, Msf.Click, MsfSummary.Click, Msf.RowColChange, TxtBags.TextChanged, TxtBillNo.TextChanged, TxtGrsWt.TextChanged, TxtPcs.TextChanged, TxtRate.TextChanged, TxtTagNo.TextChanged
    End Sub

    ''' <summary>F1 lists the parties; Enter moves on to the dates.</summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the party list from Customer, leaving out rows marked De='Y'. The
            ' returned combo replaces CmbParty, and CmdView_Click later reads the code after the
            ' backtick to filter on T.CusCode.
            CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter skips the tab order and lands on the from-date.
            DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>Enter on the bill numbers goes to View, as the branch receipt's does.</summary>
    Private Sub TxtBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtBillNo.KeyDown
        ' Both statements after Then belong to the single-line If, so View is enabled and focused
        ' only on Enter.
        If e.KeyCode = Keys.Enter Then CmdView.Enabled = True : CmdView.Focus()
    End Sub

    ''' <summary>F4 posts the grid to Excel, as its tooltip says; Enter on the bills goes to the party that takes them.</summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown, MsfSummary.KeyDown
        ' The sender is cast to a C1FlexGrid, so the same line exports Msf or MsfSummary,
        ' whichever raised the key.
        If e.KeyCode = Keys.F4 Then FlexGridToExcelColor(CType(sender, C1.Win.C1FlexGrid.C1FlexGrid))
        ' The sender test keeps Enter on the summary grid from opening the receiving party.
        If e.KeyCode = Keys.Enter And sender Is Msf Then CmbPartyP.Enabled = True : CmbPartyP.Focus()
    End Sub

    ''' <summary>The lot and balance pieces take digits only; the bills are not typed in.</summary>
    Private Sub Number_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress, TxtBalPcs.KeyPress
        ' Backspace (character code 8) is let through so digits can be erased. Any other
        ' non-digit, such as "." or "-", is swallowed, so decimals and negatives cannot be typed.
        If Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every character handled stops typing from editing the grid. KeyDown is a
        ' separate event, so F4 and Enter still reach Grid_KeyDown.
        e.Handled = True
    End Sub
End Class
