' Handles deleting a journal voucher from the Show list and the entry form's keyboard flow. Enter
' moves from branch to bank to the grid, and from date and transaction type to the next control.
' Amount cells in the grid accept digits only. BackColorSk highlights a field with 1 on Enter and
' clears it with 0 on Leave. Deleting needs Show mode and a picked row with a bill number, and
' afterwards the list reloads through RadioShow_Click.
Partial Public Class FrmJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Delete: the voucher picked in the Show list is deleted (conset.DeleteAccountsVoucher) and
    ''' the list shown again.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Row 0 is the header, so a Row below 1 means no voucher is picked.
        If Not RadioShow.Checked OrElse MsfShow.Row < 1 OrElse Trim(MsfShow.Item(MsfShow.Row, "BillNos") & "") = "" Then MsgBox("Invalid Voucher") : Exit Sub
        ' DefaultButton2 makes No the default, so a stray Enter does not delete.
        If MsgBox("Do You Want Delete " & Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Yes Then Exit Sub
        If DeleteAccountsVoucher("JOURNAL", MsfShow) Then MsgBox("Deleted")
        ' The list reloads whether or not the delete succeeded.
        RadioShow_Click(RadioShow, e)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.Leave, CboBranch.Leave, CboCashCounter.Leave, CboTranType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged, TxtRecIssNo.TextChanged
    End Sub

    ''' <summary>F1 lists the accounts again; Enter goes on to the voucher's lines.</summary>
    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.F1 Then
            CboBank = FillComboBox1(CboBank, "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y' ) and isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Row 0 is the header, so one entry row is ensured before focus goes to row 1, column
            ' 1.
            If Msf.Rows.Count < 2 Then Msf.Rows.Count = 2
            Msf.Row = 1 : Msf.Col = 1 : Msf.Focus()
        End If
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboBank.Focus()
    End Sub

    ''' <summary>Enter ends the cell's edit and moves on as Enter on the grid does.</summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If e.KeyCode = Keys.Enter Then
            Msf.Focus()
            ' Reuses the grid's Enter handler, so column moves, row appending and calc stay in one
            ' place.
            Msf_KeyDown(Msf, New KeyEventArgs(Keys.Enter))
            e.Handled = True
        End If
    End Sub

    ''' <summary>The amount (column 7) takes digits and the point only.</summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        ' Code 8 is Backspace, which stays allowed. Msf_KeyPress repeats the same filter.
        If Msf.Col = 7 And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If Msf.Col = 7 And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." And Asc(e.KeyChar) <> 8 Then e.Handled = True
    End Sub

    Private Sub CboTranType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTranType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTranType.KeyDown, DtpDate.KeyDown
        ' Moves forward through tab stops and wraps to the first control after the last one.
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>Checking New starts a new voucher, as a click on it does.</summary>
    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
        ' The Focused check limits this to user action, so setting Checked from code does not
        ' start a new voucher.
        If RadioNew.Checked And RadioNew.Focused Then RadioNew_Click(RadioNew, e)
    End Sub
End Class
