' Handles keys and cell changes on the Msf grid of the outstanding-bills form, where each row
' holds a bill number in column 7, an outstanding amount in column 5, the amount being paid in
' column 6 and a project code in column 9. Entering a cell reruns Calc2. Enter pays the current
' row in full, F1 spreads a typed amount down the rows, and R clears every payment before Calc1
' runs. Escape and the multiply key move on to the CboColl collection step, S shows C1FlexGrid2,
' and Ctrl+P prints. Alt+C soft-deletes the current bill in the OutStanding table after checking
' the user's rights.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            Call calc2()
        End With

    End Sub

    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim RSBAL As SqlClient.SqlDataReader
        Dim I As Integer, Amount As Double
        Dim J As Integer
        With Msf
            If e.KeyCode = Keys.Enter Then
                'MAKE PAYMENT IF BILL NO MATCHED
                If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                    RSBAL = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)), MainCon)
                    If RSBAL.Read Then
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(RSBAL("ProjectName") & ""))
                    Else
                        MsgBox("Project Name Mismatch")
                    End If
                    ' The reader is closed on both branches before leaving, so a mismatch never
                    ' leaves it open.
                    RSBAL.Close()
                    Exit Sub
                End If

                ' Column 5 holds the outstanding as a negative number, so a value of -250 becomes
                ' a payment of "250.00".
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                Call Calc2()
                Exit Sub
            ElseIf e.KeyCode = Keys.R Then
                e.Handled = True
                ' Starting at 1 leaves row 0 untouched.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 6) = ""
                Next
                Call Calc1()
                Exit Sub
            ElseIf e.KeyCode = Keys.Escape Then
                ' A first Escape only hides C1FlexGrid2; a later Escape moves on to the collection
                ' step.
                If C1FlexGrid2.Visible = True Then
                    C1FlexGrid2.Visible = False
                Else
                    ' For the listed company codes, the collection mode is fixed to CASH and
                    ' CboColl's key handler is called directly; for any other code, the combo gets
                    ' focus and F4 opens its list.
                    If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                        CboColl.Text = "CASH"
                        CboColl_KeyDown(CboColl, E1)
                    Else
                        CboColl.Focus()
                        SendKeys.Send("{F4}")
                    End If
                End If
                Exit Sub
            ElseIf e.KeyCode = Keys.Multiply Then
                If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                    CboColl.Text = "CASH"
                    CboColl_KeyDown(CboColl, E1)
                Else
                    CboColl.Focus()
                    SendKeys.Send("{F4}")
                End If
                Exit Sub
            ElseIf e.KeyCode = Keys.S Then
                C1FlexGrid2.Visible = True
                Call Msf_Click(Msf, SKClick)
                Exit Sub
            ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
                Call OutPrint()
                Exit Sub
            ElseIf e.KeyCode = Keys.F1 Then
                For I = 1 To .Rows.Count - 1
                    .Item(I, 6) = ""
                Next
                Call Calc1()

                ' Payments are cleared first, so the typed amount is always allocated from the
                ' first row.
                TxtAmount.Text = Val(InputBox("Enter Amount"))
                Amount = Val(TxtAmount.Text)
                If Val(Amount) = 0 Then
                    MsgBox("Invalid Amount")
                    Exit Sub
                End If
                ' Rows are filled in order. With 500 entered and outstandings of -200 and -400,
                ' row 1 gets 200.00 and 300 remains, then row 2 gets 300.00, Calc2 runs and the
                ' handler exits. If the amount is larger than the total, every row is paid in full
                ' and the rest goes unused.
                For I = 1 To .Rows.Count - 1
                    If Amount <= Val(Val(.Item(I, 5)) * -1) Then
                        .Item(I, 6) = Format(Val(Amount), "0.00")
                        Call Calc2()
                        CboColl.Focus()
                        Exit Sub
                    Else
                        .Item(I, 6) = Format(Val(Val(.Item(I, 5)) * -1), "0.00")
                        Amount = Amount - Val(.Item(I, 6))
                    End If
                Next
                Call Calc2()
                Exit Sub
            ElseIf e.KeyCode = Keys.C And e.Modifiers = Keys.Alt Then
                Dim vreason As String = "", Str As String
                ' Deletion needs a non-zero user code, the SK20 right from SKAccess, a Yes
                ' confirmation and a reason of at least 10 characters after trimming.
                If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
                    MsgBox("Invalid User")
                    Exit Sub
                End If
                If Not SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) Then
                    MsgBox("You are not Authorised")
                    Exit Sub
                End If
                If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "A.Sample") = MsgBoxResult.Yes Then
                    Dim vupdate As Boolean = False
                    vreason = InputBox("Delete Reason", "A.Sample")
                    If Len(Trim(vreason)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters")
                        Exit Sub
                    End If
                    ' The row is not removed from the table. It is flagged de='Y' and stamped with
                    ' the reason, the staff code, the date and the time, matched by the bill
                    ' number in column 7 with quotes doubled. The time parts are not zero-padded,
                    ' so 9:05:03 is stored as 9:5:3.
                    Str = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(vreason), "'", "''") & "',de='Y',destaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where billno='" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "' "
                    If SKCREATE(Str, TranCon) Then
                        vupdate = True
                    End If
                    If vupdate = True Then
                        ' The grid row is removed only when SKCREATE returns True, so the grid and
                        ' the table stay in step.
                        .RemoveItem(.Row)
                    Else
                        MsgBox("Failed Kindly ReTry")
                    End If
                End If
                Exit Sub
            End If
        End With
    End Sub
End Class
