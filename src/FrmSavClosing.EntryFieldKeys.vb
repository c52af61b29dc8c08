' Keyboard handlers for the savings-closing form's entry fields. Pressing Enter mostly just moves
' focus to the next field. Enter in TxtRemarks runs the closing sequence in a fixed order: refresh
' the session date, check access rights, verify the staff member, send an OTP, and only then call
' SaveClose. Any failed check stops the sequence. F3 in the same box checks the account holder's
' fingerprint instead. These handlers rely on shared state that is set elsewhere, including
' compcode, EntMode, SchemeWC, StrCell, StrCusName, OTPPass and MsgReturn.
Imports System.Data.SqlClient
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    Private Sub TxtAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val reads the leading number, so an empty box or text such as "abc" gives 0 and
            ' triggers the prompt to fill in the amount.
            If Val(TxtAmount.Text) > 0 Then
                ' Schemes marked "W" cannot move past the amount until both the gold and silver
                ' rates are above zero.
                If UCase(Trim(SchemeWC)) = "W" Then
                    If Val(TxtGRate.Text) <= 0 Then
                        MsgBox("Please GoldRate Fix", MsgBoxStyle.OkOnly)
                        Return
                    End If
                    If Val(TxtSRate.Text) <= 0 Then
                        MsgBox("Please SilverRate Fix", MsgBoxStyle.OkOnly)
                        Return
                    End If
                End If
                ' If no savings number is selected, Enter stops here and leaves focus in the
                ' amount box.
                If Not Trim(CboSavNo.Text) = "" Then
                    TxtBonusAmt.Focus()
                Else
                    Exit Sub
                End If
            Else
                MsgBox("Please Fill Amount", MsgBoxStyle.OkOnly)
                TxtAmount.Focus()
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub TxtRemarks_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRemarks.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        If e.KeyCode = Keys.Enter Then
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" _
            Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" _
            Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" _
            Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" _
            Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" _
            Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
                ' Except in entry mode 2, the receipt date is reloaded from the latest session
                ' date, and a missing or blank date closes the whole form.
                If Not EntMode = 2 Then
                    Dim DtRd1 As SqlDataReader
                    DtRd1 = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
                    If DtRd1.Read Then
                        If Not Trim(DtRd1.Item("Dates") & "") = "" Then
                            DtpRecDate.Value = Format(DtRd1.Item("Dates"), "dd/MMM/yyyy")
                        Else
                            DtRd1.Close()
                            MsgBox("Date Session Failed", MsgBoxStyle.OkOnly)
                            Me.Close()
                            Return
                        End If
                    Else
                        DtRd1.Close()
                        MsgBox("Date Session Failed", MsgBoxStyle.OkOnly)
                        Me.Close()
                        Return
                    End If
                    ' Each exit path closes the reader first, so the TranCon connection is free
                    ' for the queries that follow.
                    DtRd1.Close()
                End If
            End If
            ' The user code comes from the main form's label, and a value that is not positive is
            ' reported as an invalid password.
            If Val(MainForm.lblUserCode.Text) > 0 Then
                If Not SKAccess("SK7", Val(MainForm.lblUserCode.Text)) = True Then
                    MsgBox("Access Not Allow", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' Closing by cash needs the extra SAVCASHPAID right on top of SK7.
                If ChkCash.Checked = True Then
                    If Not SKAccess("SAVCASHPAID", Val(MainForm.lblUserCode.Text)) = True Then
                        MsgBox("Cash Paid Not Allow", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" _
                Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
                    ' For these company codes, the chosen staff member must be an operator who is
                    ' neither retired nor deleted. The operator's code and name then fill this
                    ' form's own labels, which are separate from MainForm.lblUserCode.
                    If Trim(CboStaff.Text) = "" Then
                        MsgBox("Invalid Staff", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    Dim DtRd As SqlDataReader = Nothing
                    DtRd = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
                    If DtRd.Read Then
                        lblUserCode.Text = Val(DtRd.Item("Oper_Code") & "")
                        lblUserName.Text = Trim(DtRd.Item("OperName") & "")
                        DtRd.Close()
                    Else
                        DtRd.Close()
                        MsgBox("Invalid Staff", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                    ' The OTP is sent only when the trimmed cell number has 10 to 12 characters.
                    ' For example, "98765 43210" is 11 characters long and passes.
                    If Len(Trim(StrCell)) >= 10 And Len(Trim(StrCell)) <= 12 Then
                        ' OTPPass is cleared before calling OTP, so it stays False and blocks the
                        ' close unless that call sets it.
                        OTPPass = False
                        Messages = "Dear Customer Your OTP" & StrCusName & ", Savings Closing On " & Format(DtpRecDate.Value, "dd/MMM/yyyy")
                        Messages = Messages & " SavNo : " & Trim(CboSavNo.Text)
                        Messages = Messages & " Amount : " & Trim(TxtAmount.Text)
                        Messages = Messages & " Bonus : " & Trim(TxtBonusAmt.Text)
                        Messages = Messages & " Total : " & Trim(TxtTotalAmt.Text)
                        ' The SMS template ID is picked by company code. SRRC8 and SRRI0 each get
                        ' their own, and the other two codes share a third.
                        If UCase(Trim(compcode)) = "SRRC8" Then
                            TemplateID = "YOUR_SMS_TEMPLATE_ID_1"
                        ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                            TemplateID = "YOUR_SMS_TEMPLATE_ID_2"
                        Else
                            TemplateID = "YOUR_SMS_TEMPLATE_ID_3"
                        End If
                        OTP(StrCell, "SAVCLO", Trim(CboSavNo.Text), TemplateID)
                        If OTPPass = False Then
                            MsgBox("OTP Failure", MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                    Else
                        MsgBox("Invalid Cell No", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                End If
                ' Execution reaches SaveClose only after every check above has passed.
                Call SaveClose()
            Else
                MsgBox("Invalid Password", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            Dim Secnd As Double = 0
            Dim Primry As Double = 0
            Dim Dtrd As SqlDataReader
            Dim pwd As FrmFingerReaderUpDate
            pwd = FrmFingerReaderUpDate
            Primry = 0
            ' F3 finds the customer code of an open, undeleted savings account, and that code
            ' becomes the identity the fingerprint must match.
            Dtrd = SKDATA("select * from Savmaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and savno='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", TranCon)
            If Dtrd.Read = True Then
                Primry = Val(Dtrd.Item("CusCode") & "")
            Else
                MsgBox("This SavNo Not Exist", MsgBoxStyle.OkOnly)
                Dtrd.Close()
                Exit Sub
            End If
            Dtrd.Close()
            pwd.LblAction.Text = "Verify"
            pwd.LblBranch.Text = Val(DefaultBranch)
            pwd.LblName.Text = "Authenticaton for " & vbCrLf & "Chit Closing"
            pwd.txtCode.Text = Val(Primry)
            pwd.TxtFlag.Text = "CUST"
            ' The operator ID uses the same "CUST`code" pattern that is later split out of
            ' MsgReturn.
            pwd.TxtOper_ID.Text = "CUST`" & Val(Primry)
            ' The dialog is modal, so MsgReturn is read only after it closes.
            pwd.ShowDialog()
            ' The number after the first backtick in MsgReturn is compared with the customer code.
            ' For example, "OK`1024" gives 1024. Without a backtick, InStr returns 0, so the whole
            ' string is passed to Val.
            Secnd = Val(Trim(Mid(MsgReturn, InStr(Trim(MsgReturn), "`") + 1)))
            If Not Val(Secnd) = Val(Primry) Then
                MsgBox("Finger Not Matched", MsgBoxStyle.OkOnly)
            Else
                ' On a match, the text before the backtick is shown above the confirmation.
                MsgBox(Trim(Mid(MsgReturn, 1, InStr(Trim(MsgReturn), "`") - 1)) & vbCrLf & "Finger Matched", MsgBoxStyle.OkOnly)
            End If
            pwd = Nothing
        End If
    End Sub
    Private Sub TxtWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWeight.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtWeight.KeyDown
        ' Enter moves from the weight field to the bonus weight field.
        If e.KeyCode = Keys.Enter Then
            TxtBonusWt.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
    End Sub
    ''' <summary>
    ''' Delete removes the first selected row and then renumbers every remaining row's Text from 1
    ''' upward. For example, deleting row 2 of rows 1, 2, 3 leaves rows numbered 1 and 2.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim n As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For n = 1 To .Items.Count
                    .Items(n - 1).Text = n
                Next
            End If
        End With
    End Sub

    Private Sub TxtNo_Ins_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNo_Ins.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtNo_Ins_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNo_Ins.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Focus skips the date picker when it is disabled and goes straight to the savings
            ' number.
            If DtpRecDate.Enabled = True Then
                DtpRecDate.Focus()
            Else
                CboSavNo.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Exiting clears the password and minimizes the form instead of closing it. It also makes the
    ''' main form's picture visible again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        TxtOper_Pass.Text = ""
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        MainForm.ViewSet()
    End Sub
    Private Sub CboSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSavNo.Leave
        ' BackColorSk gets 0 here, while the Enter handlers pass 1.
        BackColorSk(sender, 0)
    End Sub
End Class
