' Handles keyboard entry for the staff, received-type, gift, cheque-bank and cash fields of the
' savings transaction form. SQL is built by string concatenation, with single quotes in user text
' doubled, and run through SKDATA or SKCREATE on MainCon or TranCon. Enter usually checks a field
' and moves focus on, and F1 refills a combo from the database and opens its list. F3 on the
' received type writes an SMS row, a log row and a SavMaster update, in that order. Cash is worked
' out from the other payment parts and can only be left once all parts add up to the amount.
Imports System.Data.SqlClient

Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    Private Sub TxtGRate_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtGRate.TextChanged

    End Sub

    Private Sub TxtNodeNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNodeNo.TextChanged

    End Sub

    ''' <summary>
    ''' Each Enter handler here calls BackColorSk with 1 and its matching Leave handler calls it
    ''' with 0, so the two must stay paired or a field keeps its highlight.
    ''' </summary>
    Private Sub CboStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStaff.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Dim RS As SqlDataReader = Nothing
            ' The name must match an operator whose Retd and de flags are not 'Y'; a null flag
            ' counts as not 'Y' through isnull. Focus only moves on when a row comes back.
            RS = SKDATA("Select * from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Trim(CboStaff.Text), "'", "''") & "'", MainCon)
            If RS.Read = False Then
                MsgBox("Invalid Staff")
            Else
                CboRecdType.Focus()
            End If
        ElseIf (e.KeyCode = Keys.F1) Then
            ' F1 reloads the list of active operators, and the F4 keystroke sent afterwards opens
            ' the combo's drop-down so the user can pick at once.
            CboStaff = FillComboBoxNormal(CboStaff, "Select distinct Oper_SHName Name from Operator where isnull(Retd,'')<>'Y' and isnull(de,'')<>'Y' Order by Oper_ShName", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboStaff_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles CboStaff.Layout
    End Sub

    Private Sub CboStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStaff.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChkGift_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkGift.CheckedChanged

    End Sub

    Private Sub ChkGift_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkGift.KeyDown
        ' Enter on the gift box skips the received-type field and goes straight to TxtNo_Ins.
        If (e.KeyCode = Keys.Enter) Then TxtNo_Ins.Focus()
    End Sub

    Private Sub CboRecdType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboRecdType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboRecdType.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Only emptiness is checked here, so any non-blank text is accepted as a received
            ' type.
            If (Trim(CboRecdType.Text) = "") Then
                MsgBox("Invalid Received Type")
            Else
                TxtNo_Ins.Focus()
            End If
        ElseIf (e.KeyCode = Keys.F3) Then
            ' F3 does nothing unless a savings number is entered, the user confirms, and SKAccess
            ' grants the SAVTRANCOLLTYPE right for the user code.
            If Trim(CboSavNo.Text) <> "" Then
                If MsgBox("Are You UpDate Received Type This Savings No : " & Trim(CboSavNo.Text), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "K.Arun") = MsgBoxResult.Yes Then
                    If SKAccess("SAVTRANCOLLTYPE", Val(lblUserCode.Text)) = True Then
                        Dim MsgMessage As String = ""
                        ' StrColumn and MsgMessage grow in step, one column name for each value.
                        ' The last column, Mobile, takes its value from the literal added in the
                        ' insert, giving eight columns and eight values.
                        StrColumn = "Message"
                        MsgMessage = "'UpDate Received Type [" & Replace(Trim(CboRecdType.Text), "'", "''") & "] Savings No : " & Replace(Trim(CboSavNo.Text), "'", "''") & " By " & Replace(Trim(lblUserName.Text), "'", "''") & " at " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & " ' "
                        StrColumn = StrColumn & ",INSERTDATE"
                        MsgMessage = MsgMessage & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                        StrColumn = StrColumn & ",INSERTTIME"
                        MsgMessage = MsgMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                        StrColumn = StrColumn & ",SEND"
                        MsgMessage = MsgMessage & ",'N'"
                        StrColumn = StrColumn & ",PORTNO"
                        MsgMessage = MsgMessage & ",'" & Trim(SMSPortNo) & "'"
                        StrColumn = StrColumn & ",Node_Id"
                        MsgMessage = MsgMessage & ",'" & Trim(Node_ID) & "'"
                        StrColumn = StrColumn & ",CUSCODE"
                        StrColumn = StrColumn & ",Mobile"
                        MsgMessage = MsgMessage & ",0"
                        ' The three writes are chained. The log row is written only if the SMS row
                        ' succeeded, and SavMaster only if both did. A failure partway leaves the
                        ' earlier rows in place.
                        If SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgMessage & ",'12345678901234567890')", MainCon) = True Then
                            If SKCREATE("insert into LogReport(" & StrColumn & ") values (" & MsgMessage & ",'12345678901234567890')", TranCon) = True Then
                                ' Clearing Transfered while setting RecdTypes happens in the same
                                ' statement as the received-type change.
                                If SKCREATE("UpDate SavMaster Set Transfered='',RecdTypes='" & Replace(Trim(CboRecdType.Text), "'", "''") & "' where SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", TranCon) = False Then
                                    MsgBox("Error Kindly ReTry")
                                Else
                                    MsgBox("Success")
                                End If
                            Else
                                MsgBox("Error Kindly ReTry")
                            End If
                        Else
                            MsgBox("Error Kindly ReTry")
                        End If
                    Else
                        MsgBox("You Are Not Authorised")
                    End If
                Else
                End If
            Else
            End If
        Else
        End If

    End Sub

    Private Sub CboRecdType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboRecdType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub OTP()
        Dim RS As SqlDataReader = Nothing : Dim OTPCode As String = Nothing
        Dim MsgMessage As String : Dim CellNo As String = "12345678901234567890"
        Dim sOTP As String
        If Trim(CellNo) = "" Then
            MsgBox("Invalid Cell No")
            Exit Sub
        End If
        ' Four random bytes are read as an unsigned 32-bit number, and the remainder by 1,000,000
        ' is padded to six digits. For example, 4,123,456,789 gives 456789, and 42 gives 000042.
        Using Rng As New System.Security.Cryptography.RNGCryptoServiceProvider
            Dim RandomBytes(3) As Byte
            Rng.GetBytes(RandomBytes)
            OTPCode = Format(BitConverter.ToUInt32(RandomBytes, 0) Mod 1000000UI, "000000")
        End Using
        sOTP = OTPCode
        If Trim(sOTP) = "" Then
            MsgBox("Kindly ReTry.")
            Exit Sub
        End If
        ' Earlier pending rows for this mobile on the node's SLATE port are marked sent and moved
        ' to the SLATES port. Without this, an old unsent row would match the first check below,
        ' and every entered code would be rejected.
        If SKCREATE("UpDate SMSTable Set Send='Y',PortNo='" & Trim(Node_ID) & "SLATES' where Mobile='" & Trim(CellNo) & "' and PortNo='" & Trim(Node_ID) & "SLATE' ", MainCon) = False Then
            MsgBox("Update Error Kindly ReTry") : Exit Sub
        End If
        StrColumn = "Message"
        ' The message is the Messages text, two spaces, "OTP : " and the code. The second lookup
        ' below rebuilds this exact string from the typed code.
        MsgMessage = "'" & Messages & "  OTP : " & sOTP & "'"
        StrColumn = StrColumn & ",INSERTDATE"
        ' The insert date comes from DtpRecDate, not today's date, and both lookups filter on that
        ' same date.
        MsgMessage = MsgMessage & ",'" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "'"
        StrColumn = StrColumn & ",INSERTTIME"
        MsgMessage = MsgMessage & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
        StrColumn = StrColumn & ",SEND"
        MsgMessage = MsgMessage & ",'N'"
        StrColumn = StrColumn & ",PORTNO"
        MsgMessage = MsgMessage & ",'" & Trim(Node_ID) & "SLATE'"
        StrColumn = StrColumn & ",Node_Id"
        MsgMessage = MsgMessage & ",'" & Trim(Node_ID) & "'"
        StrColumn = StrColumn & ",CUSCODE"
        StrColumn = StrColumn & ",Mobile"
        MsgMessage = MsgMessage & ",0"
        MsgMessage = MsgMessage & ",'" & Trim(CellNo) & "'"
        ' The row is queued with Send 'N' on the node's SLATE port. The same column and value
        ' lists are then written to LogReport on TranCon.
        If SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & MsgMessage & ")", MainCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Arun") : Exit Sub
        End If
        If SKCREATE("insert into LogReport(" & StrColumn & ") values (" & MsgMessage & ")", TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "K.Arun") : Exit Sub
        End If
lblOTP:
        conset.MsgMessage = "Enter OTP" : MsgTitle = "K.Arun"
        ' The input box is masked while the code is typed and unmasked after the dialog closes.
        ' This matters because FrmMsgBox is shared with other prompts.
        FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3"
        FrmMsgBox.ShowDialog()
        FrmMsgBox.TxtInput.PasswordChar = ""
        ' Blank input ends the routine without setting OTPPass. Any other entry leads to a lookup
        ' and, on failure, back to the prompt, with no limit on attempts.
        If UCase(Trim(MsgReturn)) = "" Then
            MsgBox("Invalid OTP")
            Exit Sub
        End If
        OTPCode = Trim(MsgReturn)
        ' While a matching row for this mobile, date and port is still unsent, every entry is
        ' refused. The code is only accepted once that row has Send set to 'Y'.
        RS = SKDATA("Select * from SMSTable where Mobile='" & Trim(CellNo) & "'  and Message like '" & Messages & "%' and insertDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')<>'Y' and PortNo='" & Trim(Node_ID) & "SLATE' ", MainCon)
        If RS.Read = True Then
            MsgBox("Invalid Code")
            GoTo lblOTP
        Else
            ' Acceptance needs a sent row whose message equals the expected text built from the
            ' typed code. Only then is OTPPass set to True.
            RS = SKDATA("Select * from SMSTable where Mobile='" & Trim(CellNo) & "' and insertDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' and isnull(Send,'')='Y' and PortNo='" & Trim(Node_ID) & "SLATE' and Message='" & Messages & "  OTP : " & Replace(Trim(OTPCode), "'", "''") & "'", MainCon)
            If RS.Read = True Then
                OTPPass = True
                Exit Sub
            Else
                MsgBox("Invalid Code")
                GoTo lblOTP
            End If
        End If
    End Sub

    Private Sub CboRecdType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboRecdType.SelectedIndexChanged

    End Sub
    Private Sub CmdGiftIssue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdGiftIssue.Click
        If Trim(CboSavNo.Text) = "" Then
            MsgBox("Invalid SavNo") : Exit Sub
        End If
        ' The savings-number KeyDown handler runs before ChkGift is read, so the check uses
        ' whatever state that handler leaves on the form.
        CboSavNo_KeyDown(CboSavNo, E1)
        If ChkGift.Checked = True Then
            MsgBox("Gift Already Issued")
            Exit Sub
        End If
        If MsgBox("Are You UpDate Gift Issue", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "K.Arun") = vbYes Then
            ' The WHERE clause only stamps rows whose GiftIssueDate is still empty, so an account
            ' that already has a gift date is never overwritten. The date comes from DtpRecDate.
            If SKCREATE("Update SavMaster set Transfered='',GiftIssueDate='" & Format(DtpRecDate.Value, "dd/MMM/yyyy") & "' where isnull(GiftIssueDate,'')='' and SavNo='" & Replace(Trim(CboSavNo.Text), "'", "''") & "'", TranCon) = False Then
                MsgBox("Failed, Kindly ReTry")
            Else
                MsgBox("Gift Issue Success")
                ' The account's handler runs again after success, so the form shows the updated
                ' gift state.
                CboSavNo_KeyDown(CboSavNo, E1)
            End If
        End If
    End Sub



    Private Sub CboStaff_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboStaff.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Cash is the amount minus card, cheque and advance. For example, 1000 − (250.5 + 0 + 100)
    ''' gives 649.50. It goes negative if the other parts exceed the amount, and Val treats blank or
    ''' non-numeric boxes as 0.
    ''' </summary>
    Private Sub CashFill()
        Dim Test As Double = 0
        Test = Val(TxtAmount.Text) - Val(Val(TxtCreditCard.Text) + Val(TxtCheque.Text) + Val(TxtAdvance.Text))
        TxtCash.Text = Test
        TxtCash.Text = Format(Val(TxtCash.Text), "0.00")
    End Sub
    Private Sub TxtCash_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Enter
        ' Cash is recalculated every time the box gains focus, which overwrites any value typed
        ' there earlier.
        CashFill() : BackColorSk(sender, 1)
    End Sub

    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            ' Moving on needs the four parts to equal the amount to the paisa. Otherwise focus
            ' returns to the card field.
            If Math.Round(Val(Val(TxtCash.Text) + Val(TxtCheque.Text) + Val(TxtCreditCard.Text) + Val(TxtAdvance.Text)) - Val(TxtAmount.Text), 2) = 0 Then
                ' For the listed company codes, the remarks Enter handler runs straight away
                ' instead of stopping in the remarks box.
                If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                    TxtRemarks_KeyDown(TxtRemarks, E1)
                Else
                    TxtRemarks.Focus()
                End If
            Else
                TxtCreditCard.Focus()
            End If
        End If
    End Sub

    Private Sub TxtCash_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCash.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCheque_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.DoubleClick
        FrameBank.Visible = True : CboChequeBank.Focus()
    End Sub

    Private Sub TxtCheque_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Both key events are swallowed, so the cheque amount cannot be typed. It is reached by
    ''' double-clicking, which opens the bank frame.
    ''' </summary>
    Private Sub TxtCheque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCheque.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtCheque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCheque.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtCheque_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboChequeBank_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboChequeBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboChequeBank.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            CboBank.Focus()
        ElseIf (e.KeyCode = Keys.F1) Then
            ' F1 fills the bank list from distinct Remarks1 values of non-deleted cheque
            ' collections (Flag 'Q'). The read uses nolock, so it may include uncommitted rows.
            CboChequeBank = FillComboBoxNormal(CboChequeBank, "Select Distinct Remarks1 Name from Collection with (nolock) where isnull(de,'')<>'Y' and Flag='Q' Order by Name", TranCon, "")
            SendKeys.Send("{F4}")
        ElseIf (e.KeyCode = Keys.Escape) Then
            ' Escape runs Coll, hides the bank frame, then moves to cash. Focusing cash runs its
            ' Enter handler and recomputes cash, and calling its KeyDown applies the balance check
            ' at once.
            Coll()
            FrameBank.Visible = False
            TxtCheque_KeyDown(TxtCheque, E1)
            TxtCash.Focus()
            TxtCash_KeyDown(TxtCash, E1)

        End If
    End Sub

    Private Sub CboChequeBank_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboChequeBank.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
