' Builds the view of internal-transfer outstanding entries. On the view button it copies matching
' OutStanding rows into a per-node work table named SKOUTSTANDV plus the node id, narrows and
' enriches that table, then reads it back with subtotal and total rows into two grids. For the
' listed company codes it also filters rows by one slash-separated field of Remarks, can add
' placeholder rows for missing receipt numbers, and puts the collector's full name into Remark1
' before asking which report layout to show. The work table is state shared by these steps: it is
' created and read through TranCon, changed row by row through MainCon under a TRANDB-qualified
' name, and finally read through a new connection built from TranStr. The steps must run in this
' order, since each later query reads what the earlier ones left in the table.
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does the whole view in one pass. Any failed SKCREATE shows a message and leaves the method,
    ''' so the grids keep what they showed before while the work table keeps the changes made so
    ''' far.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SqlCon As SqlClient.SqlConnection
        Dim SqlAdp As SqlClient.SqlDataAdapter
        Dim Sqlds As DataSet
        Dim StrSql As String = ""

        ' Shows the result frame and hides the MsfSpecial grid. The sizes are fixed pixel values
        ' and are not derived from the form size.
        FrameView.Visible = True
        MsfSpecial.Visible = False
        FrameView.Width = 999
        FrameView.Height = 480
        FrameView.Top = 190 : FrameView.Left = 15 : FrameView.Refresh()
        DataView.Height = 380 : DataView.Refresh()
        ' Used only by the data adapter at the end. Fill opens a closed connection and closes it
        ' again on its own, so no explicit Open is needed.
        SqlCon = New SqlClient.SqlConnection
        SqlCon.ConnectionString = TranStr

        ' The SELECT ... INTO below creates the work table, and SQL Server will not create a table
        ' that already exists, so SKCLEAR is called with the same per-node name first. Each node
        ' gets its own table, so two nodes viewing at the same time do not share rows.
        Call SKCLEAR("SKOUTSTANDV" & Trim(Node_ID), TranCon)

        ' Copies non-deleted OutStanding rows in the chosen date range whose Entrypoint starts
        ' with "Transfer(" into the work table. Amount becomes net: gross minus Discount, TDS and
        ' Others, while the gross stays in Amounts; 1000 with a discount of 50 and TDS of 20 gives
        ' 930 and 1000. Each BType code maps to a payment label, and any other or empty BType gets
        ' CASH. TotAmount is the signed sum, with R positive, over all live rows sharing RefNo,
        ' YearControl and RecIssNo. TmpRecIssNo starts as a bigint 0 so that later steps can write
        ' receipt numbers into it.
        StrSql = "Select (Select Top 1 (case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MAINDB & ".Dbo.Operator where Oper_Code=O.UpStaff) StaffName,BillNo,BType,ProjectCode,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=O.Branch) BranchName,CusCode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,(isnull(Amount,0)-(isnull(Discount,0)+isnull(TDS,0)+isnull(Others,0))) Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,(case when isnull(BType,'')='RREC' then 'CREDIT CARD' " & _
                 " when isnull(BType,'')='BREC' then 'CHEQUE' when isnull(BType,'')='OREC' then 'ONLINE' else 'CASH' end ) RecdBy,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,0 Sno,Rno,Amount Amounts,Discount,TDS,Others,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=O.OthersAcCode) OthersAc,(select sum(Case when RecIss='R' then Amount else -Amount end) from Outstanding where isnull(de,'')<>'Y' and RefNo=o.RefNo and YearControl=o.YearControl and RecIssNo=o.RecIssNo) TotAmount,cast(0 as bigint) TmpRecIssNo into SKOUTSTANDV" & Trim(Node_ID) & "  from OutStanding O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(Entrypoint,'') like ('Transfer(%') "
        ' The receipt-number range applies only when the start box holds a positive number. An
        ' empty end box gives 0, and BETWEEN with a low bound above the high bound selects no
        ' rows.
        If Val(TxtSearchBillNo.Text) > 0 Then
            StrSql = StrSql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        ' The party is read as the number after the backtick, so "ABC TRADERS`125" filters on
        ' CusCode 125. Without a backtick, InStr returns 0, Mid starts at 1 and Val reads the
        ' whole text, which gives 0 unless the text begins with digits.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            StrSql = StrSql + " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' A node of "ALL" or blank means every node. Doubling any quote keeps an apostrophe inside
        ' the SQL literal.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            StrSql = StrSql + " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "
        End If
        ' The user filter needs a backtick. UpStaff is cast to decimal so that it compares as a
        ' number with the Val result taken after the backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            StrSql = StrSql + " and cast(upstaff as decimal(20,5)) =" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        ' WHERE cannot see select-list aliases, so amount here is OutStanding's gross Amount and
        ' not the net column computed above.
        If Val(TxtFrAmt.Text) <> 0 Then
            StrSql = StrSql & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' All filters are appended before this single statement runs. On failure nothing further
        ' happens and neither grid is rebound.
        If SKCREATE(StrSql, TranCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If

        ' Only for these company codes are Remarks parsed, missing receipts offered and report
        ' layouts asked for. Any other code goes straight to the plain report query.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
            Dim Dataread As SqlClient.SqlDataReader
            Dim ClubRec As String = "", CheckValue As Boolean = False
            Dataread = Nothing
            ClubRec = "" : CheckValue = False
            ' The missing-number question is asked before any filtering and only for the
            ' receipt-book filter. Its answer is used after the filter pass.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                If MsgBox("Are You Missing Receipt No Show", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Anand") = vbYes Then
                    CheckValue = True
                End If
            End If
            ' The filter pass runs only when both a filter value and a filter kind are given.
            If Trim(TxtFilter.Text) <> "" And Trim(CboFilter.Text) <> "" And UCase(Trim(CboFilter.Text) <> "NONE") Then
                ' Remarks holds slash-separated fields. Each filter kind keeps a row only when the
                ' field at its position, followed by another slash, equals the filter text
                ' ignoring case. Otherwise it deletes the row, including rows with too few fields.
                Dataread = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
                While Dataread.Read
                    ' Appending an empty string turns a null Remarks into "", which has no slash
                    ' and so is deleted by every filter kind.
                    ClubRec = Trim(Dataread("Remarks") & "")
                    If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                        If InStr(ClubRec, "/") > 0 Then
                            ' The first field is the receipt book. With Remarks
                            ' "B12/345/AK/RS/CT/FP" and filter "b12", the row is kept.
                            If UCase(TxtFilter.Text) = UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1)) Then
                                ' On a match the second field is stored as TmpRecIssNo, 345 in
                                ' that example, for the missing-number pass. Non-numeric text
                                ' gives 0, and a second field with no slash after it leaves the
                                ' value at 0.
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    ' These statements go through MainCon rather than TranCon, so
                                    ' the work table is qualified with TRANDB, while the reader
                                    ' stays open on TranCon.
                                    If SKCREATE("UpDate " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set TmpRecIssNo=" & Val(UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1))) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                ' A different receipt book, so the row is removed.
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            ' No slash at all means there is no receipt-book field, so the row is
                            ' removed.
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "MANUAL RECEIPT NO" Then
                        ' The second field is the manual receipt number. A match falls into the
                        ' empty Then branch, which keeps the row.
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                If UCase(TxtFilter.Text) = UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1)) Then
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "COLLECTED BY" Then
                        ' Collected-by is the third field, reached after dropping the two leading
                        ' fields.
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    If UCase(TxtFilter.Text) = UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1)) Then
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "RECEIVED BY" Then
                        ' Received-by is the fourth field, reached the same way after dropping
                        ' three fields.
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                    If InStr(ClubRec, "/") > 0 Then
                                        If UCase(TxtFilter.Text) = UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1)) Then
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "COMPUTERISED BY" Then
                        ' Computerised-by is the fifth field, compared after dropping four fields.
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                    If InStr(ClubRec, "/") > 0 Then
                                        ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                        If InStr(ClubRec, "/") > 0 Then
                                            If UCase(TxtFilter.Text) = UCase(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1)) Then
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "FULL PAYMENT" Then
                        ' The payment kind is the sixth field and needs no trailing slash. Only
                        ' its first two letters are compared, so a field starting with "FP" or
                        ' "fp" keeps the row.
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                    If InStr(ClubRec, "/") > 0 Then
                                        ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                        If InStr(ClubRec, "/") > 0 Then
                                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                            If "FP" = UCase(Mid(ClubRec, 1, 2)) Then
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    ElseIf Trim(CboFilter.Text) = "PART PAYMENT" Then
                        ' Same walk as the full-payment case, keeping rows whose sixth field
                        ' starts with "PP".
                        If InStr(ClubRec, "/") > 0 Then
                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                            If InStr(ClubRec, "/") > 0 Then
                                ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                If InStr(ClubRec, "/") > 0 Then
                                    ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                    If InStr(ClubRec, "/") > 0 Then
                                        ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                        If InStr(ClubRec, "/") > 0 Then
                                            ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                                            If "PP" = UCase(Mid(ClubRec, 1, 2)) Then
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    End If
                End While
            End If
            ClubRec = ""
            ' CheckValue is true only when the receipt-book filter was chosen and the question was
            ' answered Yes.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" And CheckValue = True Then
                ' Blank or cancelled input becomes 0 through Val. When the end is below the start,
                ' the loop body never runs.
                Dim Sno1 As Integer = CInt(Val(InputBox("Enter the Start Number")))
                Dim Sno2 As Integer = CInt(Val(InputBox("Enter the End Number")))
                ' Each number in the range that no row carries in TmpRecIssNo gets a placeholder
                ' row holding only TmpRecIssNo, an empty RecdBy and Sno 0, so gaps show in the
                ' detail list. For 100 to 103 with rows at 100, 101 and 103, only 102 is inserted.
                ' TmpRecIssNo is set only by the receipt-book pass, and rows it did not touch keep
                ' 0.
                For Sno3 As Integer = Sno1 To Sno2
                    Dataread = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " where TmpRecIssNo=" & Sno3, TranCon)
                    If Dataread.Read = False Then
                        If SKCREATE("insert into " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " (TmpRecIssNo,RecdBy,Sno) values (" & Sno3 & ",'',0)", MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                    End If
                Next
            End If
            ' A second pass over the rows left after filtering. It fills Remark1 with the full
            ' operator name whose short name is the third Remarks field, so the collector-wise
            ' order below sorts by that name.
            Dataread = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
            While Dataread.Read
                ClubRec = Trim(Dataread("remarks") & "")
                If InStr(ClubRec, "/") > 0 Then
                    ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                    If InStr(ClubRec, "/") > 0 Then
                        ClubRec = Mid(ClubRec, InStr(ClubRec, "/") + 1)
                        If InStr(ClubRec, "/") > 0 Then
                            ' Needs at least three slashes; rows with fewer keep the Remark1
                            ' copied from OutStanding. Operator is unqualified here, so it
                            ' resolves in whatever database MainCon is using. When no operator
                            ' matches, the subquery yields null.
                            If SKCREATE("Update " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set Remark1=(select top 1 OperName from Operator where Oper_ShName='" & Replace(Mid(ClubRec, 1, InStr(ClubRec, "/") - 1), "'", "''") & "') where Rno=" & Val(Dataread("Rno") & ""), MainCon) = False Then : MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "R.Anand") : Exit Sub : End If
                        End If
                    End If
                End If
            End While

        End If
        ' Detail rows, with Sno 0, carry a signed Amount, with receipts positive and everything
        ' else negative, and show TotAmount as RecdAmount. The column order of this list fixes the
        ' grid column indexes used further down.
        StrSql = "Select CusCode,RDate,RecDate,BillDate,(case when RecIss='R' then Amount else -Amount end) Amount,RecIss,CusName,RecIssno,RecdBy," & _
            "TotAmount RecdAmount,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,Amounts,Discount,TDS,Others,OthersAc,TmpRecIssNo,0 Sno,BillNo,BranchName,ProjectCode,BType,StaffName from SKOUTSTANDV" & Trim(Node_ID) & " "
        ' The grand-total row, with Sno 2. An aggregate without GROUP BY returns exactly one row
        ' even on an empty table, so the result is never empty. Discount, TDS and Others are
        ' summed without a sign.
        StrSql = StrSql & " union all " & _
            "Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,Null RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,2 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName from SKOUTSTANDV" & Trim(Node_ID) & " O "
        ' One subtotal row per RecdBy value, with Sno 1. RecdBy stays filled so that each subtotal
        ' shows its payment kind. Ordering by Sno first puts all details, then the subtotals, then
        ' the grand total.
        StrSql = StrSql & " union all " & _
            "Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,1 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName from SKOUTSTANDV" & Trim(Node_ID) & " O group by RecdBy "
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
            ' The abstract question comes first, and Yes hands over to OutstandingAbstruct and
            ' skips binding here. The collector-wise question is asked only if the first is
            ' declined, and the RecdBy checkbox is consulted only if both are declined.
            If MsgBox("Abstruct Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand") = vbYes Then
                OutstandingAbstruct() : Exit Sub
            ElseIf MsgBox("Collector Wise Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand") = vbYes Then
                ' Placeholder rows have null Remark1, Rdate and RecIssNo, so they sort ahead of
                ' the other detail rows and in TmpRecIssNo order.
                StrSql = StrSql & " order by Sno,Remark1,Rdate,RecIssNo,TmpRecIssNo "
            ElseIf ChkRecdBy.Checked = True Then
                StrSql = StrSql & " order by Sno,RecdBy,Rdate,RecIssNo "
            Else
                StrSql = StrSql & " order by Sno,Rdate,RecIssNo "
            End If
        ElseIf ChkRecdBy.Checked = True Then
            ' Without one of these company codes, only the checkbox decides between grouping by
            ' RecdBy and plain date order.
            StrSql = StrSql & " order by Sno,RecdBy,Rdate,RecIssNo "
        Else
            StrSql = StrSql & " order by Sno,Rdate,RecIssNo "
        End If
        SqlAdp = New SqlClient.SqlDataAdapter(StrSql, SqlCon)
        Sqlds = New DataSet
        ' The table name built here must match the one read back when binding both grids.
        SqlAdp.Fill(Sqlds, "SKSuperOutView" & Node_ID)

        ' Header and cell fonts become 10-point bold, keeping any style flags already set.
        With DataView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, FontStyle.Bold Or .Font.Style, GraphicsUnit.Point)
        End With
        With DataView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, FontStyle.Bold Or .Font.Style, GraphicsUnit.Point)
        End With
        With DataView
            ' Clearing the source before rebinding makes the grid rebuild its columns from the new
            ' table. The row colours are set in between.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Sqlds.Tables("SKSuperOutView" & Node_ID)
            .Refresh()
            ' Indexes follow the final SELECT list. 0 CusCode and 1 RDate are hidden; 2 to 4 are
            ' the two dates and the signed Amount; 5 RecIss is hidden; 6 is CusName, 7 RecIssno, 8
            ' RecdBy, and 9 to 11 RecdAmount, ChqNo and ChqDate. 12 to 16 are hidden, and 17
            ' Remarks is wide. Adding or reordering selected columns shifts all of these.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(2).Width = 100
            .Columns(3).Width = 100
            .Columns(4).Width = 100
            .Columns(5).Visible = False
            .Columns(6).Width = 250
            .Columns(7).Width = 75
            .Columns(8).Width = 125
            .Columns(9).Width = 100
            .Columns(10).Width = 100
            .Columns(11).Width = 100
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(14).Visible = False
            .Columns(15).Visible = False
            .Columns(16).Visible = False
            .Columns(17).Width = 300
            ' With 32 selected columns, this hides index 30, which is BType.
            .Columns(.Columns.Count - 2).Visible = False

            ' Scrolls to the last row, the grand total, which the union always produces.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With

        With MsfView
            ' With no fixed columns, the Cols indexes below refer to the same data columns as the
            ' DataView settings they mirror.
            .Cols.Fixed = 0
            .DataSource = Nothing
            ' Bound to the same DataTable as DataView, so both grids show the same rows.
            .DataSource = Sqlds.Tables("SKSuperOutView" & Node_ID)
            .Refresh()
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Width = 100
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Visible = False
            .Cols(6).Width = 250
            .Cols(7).Width = 75
            .Cols(8).Width = 125
            .Cols(9).Width = 100
            .Cols(10).Width = 100
            .Cols(11).Width = 100
            .Cols(12).Visible = False
            .Cols(13).Visible = False
            .Cols(14).Visible = False
            .Cols(15).Visible = False
            .Cols(16).Visible = False
            .Cols(17).Width = 300
            .Refresh()
        End With
    End Sub


End Class
