Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>Choosing a bill in the Show list brings its lines back into the item grid, as the repair issue shows its issues.</summary>
    Private Sub MsfView_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfView.RowColChange
        If ViewShowTF = False OrElse MsfView.Row < 1 Then Exit Sub
        With MsfView
            CurViewRow = .Row
            Dim Party As Double = ShowRepairSmithBill(MsfView, MsfSA, "MakCharge Ch1,Others Ch2")
            CmbParty = SKFillCombo1(CmbParty, "Select CusName Name,CusCode Code from Customer where CusCode=@Party", MainCon, "", 1, "@Party", Party)
            If CmbParty.Items.Count > 0 Then CmbParty.Text = CmbParty.Items(0)
            TxtRecIssNo.Text = Val(.Item(.Row, "BillNo") & "")
            DtpBillDate.Value = Format(.Item(.Row, "RDate"), "dd/MMM/yyyy")
        End With
        Calc()
    End Sub

    ''' <summary>Escape closes the Show list for a new entry; Enter shows the chosen bill.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfView.Visible = False
            RadioNew.Checked = True
            RadioNew_Click(RadioNew, SKClick)
        ElseIf e.KeyCode = Keys.Enter Then
            MsfView_RowColChange(MsfView, e)
        End If
    End Sub

    ''' <summary>The Show list takes no typing.</summary>
    Private Sub MsfView_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfView.KeyPress, MsfView.KeyPressEdit
        e.Handled = True
    End Sub

    Private Sub MsfView_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfView.KeyDownEdit
        e.Handled = True
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

End Class
