' Handles keys pressed in the savings-number box of the new-savings form: F12 soft-deletes the
' typed savings account, and F1 fills the box with the highest current number from the scheme
' table. Before any delete, a password typed into the shared FrmMsgBox dialog is checked against a
' parameter value, and then a reason of at least five characters is required. The company code
' chooses the path. One path rejects accounts that have transactions or belong to another branch.
' The other renames the rows by prefixing '0' to SavNo, rolls back the scheme counter and may
' queue SMS notices. Writes go through TranCon, BackCon and MainCon, and the single reader OpenIt
' is reused for every query.
Imports System.Data.SqlClient

Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub TxtRecNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TxtRecNo.KeyDown
        Dim OpenIt As SqlDataReader = Nothing
        Dim SearchQry As String = "", recondel As String = "", REASON As String
        ' Single quotes are doubled so the typed number can sit inside the quoted SQL literals
        ' below; for example 12'3 becomes 12''3. The value is computed once and shared by both
        ' delete paths.
        Dim SavNoSql As String = Replace(Trim(TxtRecNo.Text), "'", "''")
        If e.KeyCode = Keys.F12 Then
            REASON = ""
            ' These five company codes use the supervisor password and the stricter transaction
            ' check; every other code takes the Else branch with the savings-delete password.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
                ' The prompt is driven by shared globals: MsgReturn is cleared first so an earlier
                ' answer cannot pass, MsgShow "3" is set before the dialog opens, and MsgReturn is
                ' read as the typed answer once the dialog closes.
                MsgReturn = "" : MsgMessage = "Enter Password" : MsgTitle = "M.Rajan"
                FrmMsgBox.TxtInput.PasswordChar = "*"c
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                ' The mask is reset because the same dialog instance is reused elsewhere for plain
                ' input.
                FrmMsgBox.TxtInput.PasswordChar = ChrW(0)
                ' The typed text is trimmed and upper-cased and the parameter value is
                ' upper-cased, so the comparison ignores case.
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SUPERVISORPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
                REASON = InputBox("Enter the Reason")
                ' A reason under five characters after trimming is rejected; this includes a
                ' cancelled InputBox, which returns an empty string.
                If Len(Trim(REASON)) < 5 Then
                    MsgBox("Invalid Reason") : Exit Sub
                End If
                ' Only an account that is neither closed nor already marked deleted is found; any
                ' other number ends at "Invalid Savings No".
                SearchQry = "select * from SavMaster D where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and Savno='" & SavNoSql & "' "
                OpenIt = SKDATA(SearchQry, TranCon)
                If OpenIt.Read = True Then
                    ' Val is applied to both sides, so a branch stored as "01" matches a
                    ' DefaultBranch of 1.
                    If Val(OpenIt("Branch") & "") <> Val(DefaultBranch) Then
                        MsgBox("Kindly Check the Branch") : Exit Sub
                    End If
                    ' Both SavTran and SavTranL are checked, and any undeleted row in either
                    ' blocks the delete.
                    SearchQry = "select * from SavTran where isnull(de,'')<>'Y' and Savno='" & SavNoSql & "' union all select * from SavTranL where isnull(de,'')<>'Y' and Savno='" & SavNoSql & "' "
                    OpenIt = SKDATA(SearchQry, TranCon)
                    If OpenIt.Read = True Then
                        MsgBox("Savings Transaction Exist in this Savings No : " & Trim(TxtRecNo.Text)) : Exit Sub
                    End If
                    ' On this path the TranCon rows keep their SavNo and only receive the reason
                    ' and deletion flags. SavWtDetails is updated only if this master update
                    ' succeeds. The hour, minute and second are not zero-padded, so 9:05:07 is
                    ' stored as "9:5:7".
                    If SKCREATE("Update SavMaster set DelReason='" & Replace(Trim(REASON), "'", "''") & "',Transfered='',De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'", TranCon) = True Then
                        recondel = "Update SavWtDetails set DelReason='" & Replace(Trim(REASON), "'", "''") & "',Transfered='',De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                        Call SKCREATE(recondel, TranCon)
                        ' The BackCon copies are renamed with a '0' prefix, but their where clause
                        ' still uses the original number, because those rows have not been renamed
                        ' before this statement runs.
                        recondel = "Update SavMaster set DelReason='" & Replace(Trim(REASON), "'", "''") & "',Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                        Call SKCREATE(recondel, BackCon)
                        recondel = "Update SavWtDetails set DelReason='" & Replace(Trim(REASON), "'", "''") & "',Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                        Call SKCREATE(recondel, BackCon)
                        MsgBox("Update Sucess") : Exit Sub
                    Else
                        MsgBox("Update Failure") : Exit Sub
                    End If
                Else
                    MsgBox("Invalid Savings No") : Exit Sub
                End If
            Else
                MsgReturn = "" : MsgMessage = "Enter Password" : MsgTitle = "M.Rajan"
                FrmMsgBox.TxtInput.PasswordChar = "*"c
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ChrW(0)
                If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("SAVDELETEPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password") : Exit Sub
                End If
                REASON = InputBox("Enter the Reason")
                If Len(Trim(REASON)) < 5 Then
                    MsgBox("Invalid Reason") : Exit Sub
                End If
                ' A row is returned only when the account is not closed and its customer code
                ' exists in the customer table of MAINDB; the deletion flag is not checked here.
                recondel = "select s.cusname,s.add1,s.add2,s.Sof,s.area,s.city,s.Cell mobile,s.phone,s.pincode,D.IntroducerCode,Amount,JDate Rdate,SavNo DepositNo,'' SchemeName from SavMaster D inner join " & MAINDB & ".dbo.customer s on s.cuscode=d.cuscode where isnull(closed,'')<>'Y' and Savno='" & SavNoSql & "' "
                OpenIt = SKDATA(recondel, TranCon)
                If OpenIt.Read = True Then
                    ' The reader is closed before the confirmation prompt because OpenIt is
                    ' reassigned for the scheme lookup.
                    OpenIt.Close()
                    If MsgBox("Do You Want Confrim Delete ", vbYesNo) = vbYes Then
                        Dim schno As Integer = 0 : Dim schflg As Boolean = False
                        ' The scheme code is read from TRANDB's SavMaster before the rename,
                        ' because afterwards Savno no longer matches. If no scheme row is found,
                        ' schno stays 0 and schflg stays False.
                        recondel = "Select * from Scheme where schemecode=(select top 1 SchemeCode from " & TRANDB & ".Dbo.SavMaster  where Savno='" & SavNoSql & "')"
                        OpenIt = SKDATA(recondel, MainCon)
                        If OpenIt.Read Then
                            schno = Val(OpenIt("SchemeCode") & "")
                            ' When SeperateNo is "Y", the scheme keeps its own counter, so only
                            ' that scheme's row is rolled back below.
                            If UCase(Trim(OpenIt("SeperateNo") & "")) = "Y" Then schflg = True
                        End If
                        ' Prefixing '0' turns 125 into 0125, so later lookups by the original
                        ' number no longer find these rows. The master is updated first, and the
                        ' SavTran and SavWtDetails statements run only if it succeeds.
                        recondel = "Update SavMaster set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                        If SKCREATE(recondel, TranCon) = True Then
                            recondel = "Update SavTran set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                            Call SKCREATE(recondel, TranCon)
                            recondel = "Update SavWtDetails set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                            Call SKCREATE(recondel, TranCon)
                            recondel = "Update SavMaster set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                            Call SKCREATE(recondel, BackCon)
                            recondel = "Update SavTran set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                            Call SKCREATE(recondel, BackCon)
                            recondel = "Update SavWtDetails set Transfered='',SavNo='0' + SavNo,De='Y',DeStaff=" & Val(lblUsercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where Savno='" & SavNoSql & "'"
                            Call SKCREATE(recondel, BackCon)
                            ' The counter steps back only when the deleted number is the latest
                            ' one issued. With currentno 125, deleting 125 sets it to 124, while
                            ' deleting 120 leaves it unchanged.
                            If schflg = True Then ' seperate scheme no for each scheme
                                OpenIt = SKDATA("Select * from Scheme where schemecode=" & schno & " and  currentno=" & Val(Trim(TxtRecNo.Text)) & "", MainCon)
                                If OpenIt.Read Then
                                    recondel = "Update Scheme set currentno= " & Val(Trim(TxtRecNo.Text)) - 1 & " where Schemecode=" & schno & ""
                                    SKCREATE(recondel, MainCon)
                                End If
                                OpenIt.Close()
                            Else
                                ' Without separate numbering, a match on any scheme's currentno
                                ' triggers an update with no where clause, which sets currentno on
                                ' every Scheme row.
                                OpenIt = SKDATA("Select * from Scheme where currentno=" & Val(Trim(TxtRecNo.Text)) & "", MainCon)
                                If OpenIt.Read Then
                                    recondel = "Update Scheme set currentno= " & Val(Trim(TxtRecNo.Text)) - 1 & ""
                                    SKCREATE(recondel, MainCon)
                                End If
                                OpenIt.Close()
                            End If

                            ' For these company codes, notification rows are queued in SMSTable
                            ' with SEND 'N'.
                            If UCase(Trim(compcode)) = "ANNAI" Or UCase(Trim(compcode)) = "KOVIL" Or UCase(Trim(compcode)) = "CPRPP" Or UCase(Trim(compcode)) = "CPRVK" Or UCase(Trim(compcode)) = "CPRPK" Or UCase(Trim(compcode)) = "CPRRP" Or UCase(Trim(compcode)) = "CPRSK" Or UCase(Trim(compcode)) = "CPRSY" Or UCase(Trim(compcode)) = "CPRER" Or UCase(Trim(compcode)) = "CPRSV" Or UCase(Trim(compcode)) = "CPRTC" Or UCase(Trim(compcode)) = "CPRSG" Or UCase(Trim(compcode)) = "CPRCO" Or UCase(Trim(compcode)) = "HOANN" Then
                                Dim Qry As String = ""
                                ' StrColumn and Qry are built in step, one column name paired with
                                ' one value. CUSCODE gets 0, and the Mobile value is appended in
                                ' each insert, so the three rows differ only by mobile number.
                                StrColumn = "Message"
                                ' The message embeds the escaped savings number and the escaped
                                ' user name.
                                Qry = "'Savings Master DELETE SavNo : " & SavNoSql & " By " & Replace(Trim(lblUserName.Text), "'", "''") & "' "
                                StrColumn = StrColumn & ",INSERTDATE"
                                Qry = Qry & ",'" & Now.ToString("dd/MMM/yyyy") & "'"
                                StrColumn = StrColumn & ",INSERTTIME"
                                Qry = Qry & ",'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
                                StrColumn = StrColumn & ",SEND"
                                Qry = Qry & ",'N'"
                                StrColumn = StrColumn & ",PORTNO"
                                Qry = Qry & ",'" & Trim(SMSPortNo) & "'"
                                StrColumn = StrColumn & ",Node_Id"
                                Qry = Qry & ",'" & Trim(Node_ID) & "'"
                                StrColumn = StrColumn & ",CUSCODE"
                                StrColumn = StrColumn & ",Mobile"
                                Qry = Qry & ",0"
                                SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & Qry & ",'9000000001')", MainCon)
                                SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & Qry & ",'9000000002')", MainCon)
                                SKCREATE("insert into SMSTable(" & StrColumn & ") values (" & Qry & ",'9000000003')", MainCon)
                            End If
                            MsgBox("Update Sucess") : Exit Sub
                        Else
                            MsgBox("Update Failure") : Exit Sub
                        End If
                    End If
                Else
                    ' When no open account matches, the reader is closed and no message is shown.
                    OpenIt.Close()
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            TxtRecNo.Text = ""
            ' F1 first clears the box, then takes the highest CurrentNo across all schemes. A NULL
            ' maximum concatenated with "" gives an empty string, and Val turns that into 0.
            OpenIt = SKDATA("select max(CurrentNo) currentno from Scheme ", MainCon)
            If OpenIt.Read Then
                TxtRecNo.Text = Val(Trim(OpenIt("currentno") & ""))
            End If
        End If
    End Sub

End Class
