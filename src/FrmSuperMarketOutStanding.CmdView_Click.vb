' Builds and shows a report of receipts from the OutStanding table for a chosen date range, with
' optional filters for bill number, party, node, staff and amount. The rows are first copied into
' a per-node work table, SKOUTSTANDV plus Node_ID. For six company codes, that work table is then
' pruned by a slash-separated field in Remarks, can be padded with placeholder rows for missing
' receipt numbers, and gets collector names written into Remark1. A final UNION query adds
' per-payment-mode subtotals and a grand total to the detail rows and binds the result to both
' DataView and MsfView. The click runs in a fixed order (build work table, prune, pad, enrich,
' read back), and each step depends on the rows the step before it left behind.
Imports System.Data.SqlClient
Imports System.Math
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each click rebuilds the work table from scratch, so results from an earlier click never mix
    ''' into the new view. If any SQL step fails, the user gets a message and the sub returns early,
    ''' leaving the grids as they were.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Brings the main view panel forward at a fixed size and position and hides MsfSpecial, so
        ' only one result panel is visible.
        FrameView.Visible = True
        MsfSpecial.Visible = False
        FrameView.Width = 999
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()
        DataView.Height = 380
        DataView.Refresh()
        ' This connection is only handed to the data adapter at the end; Fill opens and closes it
        ' by itself, so there is no explicit Open here.
        Dim Mycon As New SqlConnection
        Mycon.ConnectionString = TranStr
        Dim Da As SqlDataAdapter
        Dim DS As DataSet
        Dim Qry As String = ""
        ' The work table name carries Node_ID so that each node has its own table. SKCLEAR is
        ' called on that name first because SELECT ... INTO needs a target table that does not yet
        ' exist.
        SKCLEAR("SKOUTSTANDV" & Trim(Node_ID), TranCon)
        ' Amount is stored net: Amount minus Discount, TDS and Others, with NULLs read as 0. For
        ' example, 1000 with Discount 50, TDS 20 and Others NULL becomes 930. Amounts keeps the
        ' gross figure. RecdBy maps BType RREC to CREDIT CARD, BREC to CHEQUE and OREC to ONLINE,
        ' and anything else to CASH. TotAmount nets receipts against issues over all undeleted
        ' OutStanding rows with the same RefNo, YearControl and RecIssNo, without the date filter.
        ' TmpRecIssNo starts as bigint 0. Only rows with RecPay 'R' and de not 'Y' dated within
        ' both pickers inclusive are copied.
        Qry = "Select (Select Top 1 (case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MAINDB & ".Dbo.Operator where Oper_Code=O.UpStaff) StaffName,BillNo,BType,ProjectCode,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=O.Branch) BranchName,CusCode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,(isnull(Amount,0)-(isnull(Discount,0)+isnull(TDS,0)+isnull(Others,0))) Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,(case when isnull(BType,'')='RREC' then 'CREDIT CARD'  when isnull(BType,'')='BREC' then 'CHEQUE' when isnull(BType,'')='OREC' then 'ONLINE' else 'CASH' end ) RecdBy,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remarks1,Remark1,InvoiceNo,0 Sno,Rno,Amount Amounts,Discount,TDS,Others,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=O.OthersAcCode) OthersAc,(select sum(Case when RecIss='R' then Amount else -Amount end) from Outstanding where isnull(de,'')<>'Y' and RefNo=o.RefNo and YearControl=o.YearControl and RecIssNo=o.RecIssNo) TotAmount,cast(0 as bigint) TmpRecIssNo into SKOUTSTANDV" & Trim(Node_ID) & "  from OutStanding O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and RecPay='R' "
        ' The bill number range is applied only when the From box holds a positive number. A blank
        ' To box is read by Val as 0, so a From of 5 gives "between 5 and 0", which matches no
        ' rows.
        If Val(TxtSearchBillNo.Text) > 0 Then Qry = Qry & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        ' The party combo text holds the customer code after a backtick, so "ABC`1045" filters on
        ' cusCode 1045. Without a backtick, InStr returns 0 and Mid takes the whole text; Val of a
        ' plain name is 0, so no party filter is added.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then Qry = Qry & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        ' The node filter is skipped for "ALL" or a blank choice. Embedded quotes are doubled
        ' before the value goes into the string literal.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then Qry = Qry & " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "
        ' The staff filter is applied only when the combo text contains a backtick. UpStaff is
        ' cast to decimal so that it compares numerically with the code taken after the backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then Qry = Qry & " and cast(upstaff as decimal(20,5)) =" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        ' This WHERE clause cannot see the SELECT aliases, so "amount" here is the raw gross
        ' column of OutStanding, not the net Amount shown in the grid.
        If Val(TxtFrAmt.Text) <> 0 Then Qry = Qry & " and " & " amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        ' SKCREATE returns False on failure. Here it runs the SELECT ... INTO that creates and
        ' fills the work table.
        If SKCREATE(Qry, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
        Else
            ' Only these six company codes get the Remarks-based pruning, missing-number padding
            ' and Remark1 collector names. For every other code the work table is used exactly as
            ' copied.
            If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
                Dim DRC As SqlDataReader = Nothing : Dim ReceiptNO As String = "" : Dim Missing As Boolean = False
                ' The missing-receipt prompt appears only for the RECEIPT BOOK NO filter and
                ' defaults to No. The answer is used after the pruning loop.
                If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then If MsgBox("Are You Missing Receipt No Show", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Raman") = MsgBoxResult.Yes Then Missing = True
                ' Pruning runs only when both a filter value and a filter type are chosen. Each
                ' filter type reads a different slash-separated segment of Remarks and deletes the
                ' rows that do not match.
                If Trim(TxtFilter.Text) <> "" And Trim(CboFilter.Text) <> "" And UCase(Trim(CboFilter.Text) <> "NONE") Then
                    ' Rows are read through TranCon while deletes and updates go through MainCon
                    ' against the same table qualified by TRANDB. The reader walks the table in
                    ' Rno order.
                    DRC = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
                    While (DRC.Read)
                        ' Remarks is treated as segments separated by "/". Taking
                        ' "B7/0123/KS/MR/CP/FP", segment 1 "B7" is the receipt book, 2 "0123" the
                        ' manual receipt number, 3 "KS" collected by, 4 "MR" received by, 5 "CP"
                        ' computerised by, and segment 6 starts with FP or PP.
                        ReceiptNO = Trim(DRC("Remarks") & "")
                        If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                            If InStr(ReceiptNO, "/") > 0 Then
                                ' The book match compares segment 1 to the filter text without
                                ' regard to case.
                                If UCase(TxtFilter.Text) = UCase(Mid(ReceiptNO & "", 1, InStr(ReceiptNO, "/") - 1)) Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        ' On a book match, segment 2 is stored as a number in
                                        ' TmpRecIssNo, so "0123" becomes 123, and the
                                        ' missing-number pass later checks against it. If segment
                                        ' 2 has no "/" after it, the row stays in the table with
                                        ' TmpRecIssNo left at 0.
                                        If SKCREATE("UpDate " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set TmpRecIssNo=" & Val(UCase(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1))) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    ' The row's book segment differs from the filter, so the row
                                    ' is removed from the work table.
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                ' A Remarks value with no "/" at all cannot carry a book number,
                                ' so the row is removed.
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "MANUAL RECEIPT NO" Then
                            ' Manual receipt filter: after the first segment is dropped, segment 2
                            ' must equal the filter text (any case) and must be followed by
                            ' another "/". Otherwise the row is deleted.
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ' The empty Then branch keeps the matching row; only the Else
                                    ' branch deletes.
                                    If UCase(TxtFilter.Text) = UCase(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1)) Then
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "COLLECTED BY" Then
                            ' Collected-by filter: two segments are dropped, then segment 3 is
                            ' compared with the filter text. A row is kept only if Remarks has at
                            ' least three slashes and segment 3 matches.
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        If UCase(TxtFilter.Text) = UCase(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1)) Then
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "RECEIVED BY" Then
                            ' Received-by filter: three segments are dropped and segment 4 is
                            ' compared. This needs at least four slashes; with fewer, the row is
                            ' deleted.
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                        If InStr(ReceiptNO, "/") > 0 Then
                                            If UCase(TxtFilter.Text) = UCase(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1)) Then
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "COMPUTERISED BY" Then
                            ' Computerised-by filter: four segments are dropped and segment 5 is
                            ' compared. This needs at least five slashes in Remarks.
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                        If InStr(ReceiptNO, "/") > 0 Then
                                            ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                            If InStr(ReceiptNO, "/") > 0 Then
                                                If UCase(TxtFilter.Text) = UCase(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1)) Then
                                                Else
                                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                    End If
                                                End If
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "FULL PAYMENT" Then
                            ' Full payment filter: five segments are dropped and the row is kept
                            ' only if segment 6 starts with "FP" in any case.
                            ' "B7/0123/KS/MR/CP/FP" is kept, while "B7/0123/KS/MR/CP" is deleted
                            ' because it has only four slashes. The filter text box only has to be
                            ' non-blank; its content is not compared here.
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                        If InStr(ReceiptNO, "/") > 0 Then
                                            ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                            If InStr(ReceiptNO, "/") > 0 Then
                                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                                If "FP" = UCase(Mid(ReceiptNO, 1, 2)) Then
                                                Else
                                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                    End If
                                                End If
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        ElseIf Trim(CboFilter.Text) = "PART PAYMENT" Then
                            ' Part payment filter: same walk as for full payment, but segment 6
                            ' must start with "PP".
                            If InStr(ReceiptNO, "/") > 0 Then
                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                If InStr(ReceiptNO, "/") > 0 Then
                                    ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                    If InStr(ReceiptNO, "/") > 0 Then
                                        ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                        If InStr(ReceiptNO, "/") > 0 Then
                                            ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                            If InStr(ReceiptNO, "/") > 0 Then
                                                ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                                                If "PP" = UCase(Mid(ReceiptNO, 1, 2)) Then
                                                Else
                                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                    End If
                                                End If
                                            Else
                                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                                End If
                                            End If
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        End If
                    End While
                End If
                ' ReceiptNO is reset because the Remark1 pass below reuses it for each row.
                ReceiptNO = ""
                ' Missing-number padding runs only if the user answered Yes for the RECEIPT BOOK
                ' NO filter. It relies on TmpRecIssNo values, which are set only by the book-match
                ' step above; every other row keeps 0.
                If Trim(CboFilter.Text) = "RECEIPT BOOK NO" And Missing = True Then
                    ' Val turns blank or non-numeric input into 0. If the end number is below the
                    ' start number, the loop does not run.
                    Dim Sno As Integer = Val(InputBox("Enter the Start Number"))
                    Dim ENO As Integer = Val(InputBox("Enter the End Number"))
                    For Rec As Integer = Sno To ENO
                        ' Each number in the range is looked up in TmpRecIssNo. For the range 101
                        ' to 105 with rows holding 101, 102 and 104, placeholders are added for
                        ' 103 and 105.
                        DRC = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " where TmpRecIssNo=" & Rec, TranCon)
                        If DRC.Read = False Then
                            ' Placeholder rows carry only TmpRecIssNo, an empty RecdBy and Sno 0,
                            ' so they appear among the detail rows with NULL amounts. SUM ignores
                            ' those NULLs in the totals.
                            If SKCREATE("insert into " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " (TmpRecIssNo,RecdBy,Sno) values (" & Rec & ",'',0)", MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                            End If
                        End If
                    Next Rec
                End If
                ' This pass runs for these company codes whether or not a filter was chosen. It
                ' puts a full operator name into Remark1 so that the collector-wise order can sort
                ' by it.
                DRC = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
                While (DRC.Read)
                    ReceiptNO = Trim(DRC("remarks") & "")
                    If InStr(ReceiptNO, "/") > 0 Then
                        ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                        If InStr(ReceiptNO, "/") > 0 Then
                            ReceiptNO = Mid(ReceiptNO, InStr(ReceiptNO, "/") + 1)
                            If InStr(ReceiptNO, "/") > 0 Then
                                ' Segment 3 of Remarks is looked up against Oper_ShName, and the
                                ' first matching OperName is stored. When Remarks has fewer than
                                ' three slashes, Remark1 keeps its copied value.
                                If SKCREATE("Update " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set Remark1=(select top 1 OperName from Operator where Oper_ShName='" & Replace(Mid(ReceiptNO, 1, InStr(ReceiptNO, "/") - 1), "'", "''") & "') where Rno=" & Val(DRC("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "A.Raman") : Exit Sub
                                End If
                            End If
                        End If
                    End If
                End While
            End If
        End If
        '----------------------------------------
        Qry = "Select CusCode,RDate,RecDate,BillDate,(case when RecIss='R' then Amount else -Amount end) Amount,RecIss,CusName,RecIssno,RecdBy,TotAmount RecdAmount,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,Amounts,Discount,TDS,Others,OthersAc,TmpRecIssNo,0 Sno,BillNo,BranchName,ProjectCode,BType,StaffName,Remarks1 from SKOUTSTANDV" & Trim(Node_ID) & " "
        ' The work-table detail rows get Sno 0. The grand total gets Sno 2, and the per-RecdBy
        ' subtotals below get Sno 1. Ordering by Sno first puts details first, then the subtotals,
        ' then the grand total. Issues are negated in every Amount and Amounts sum, while
        ' Discount, TDS and Others are summed unsigned. The aggregate without GROUP BY returns one
        ' row even for an empty table.
        Qry = Qry & " union all Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,Null RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,2 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName,Null Remarks1 from SKOUTSTANDV" & Trim(Node_ID) & " O "
        ' There is one subtotal row per RecdBy value, such as CASH or CHEQUE. Its CusName is
        ' 'TOTAL' and RecdBy shows which mode it sums. All three SELECTs must keep the same column
        ' count and order for UNION ALL.
        Qry = Qry & " union all Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,1 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName,Null Remarks1 from SKOUTSTANDV" & Trim(Node_ID) & " O group by RecdBy "
        ' The report-type prompts are offered only to the same six company codes. Every other code
        ' is sorted by payment mode or by date alone.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
            ' Choosing the abstract report hands off to OutstandingAbstruct and returns, so the
            ' grids are not refilled on this path.
            If MsgBox("Abstruct Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "A.Raman") = MsgBoxResult.Yes Then
                OutstandingAbstruct()
                Exit Sub
            ElseIf MsgBox("Collector Wise Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "A.Raman") = MsgBoxResult.Yes Then
                ' The collector-wise order sorts by the Remark1 names filled in above, then date,
                ' bill number and the numbers taken from the receipt book.
                Qry = Qry & " order by Sno,Remark1,Rdate,RecIssNo,TmpRecIssNo "
            ElseIf ChkRecdBy.Checked = True Then
                ' With ChkRecdBy ticked, detail rows are grouped by payment mode before date.
                Qry = Qry & " order by Sno,RecdBy,Rdate,RecIssNo "
            Else
                Qry = Qry & " order by Sno,Rdate,RecIssNo "
            End If
        ElseIf ChkRecdBy.Checked = True Then
            Qry = Qry & " order by Sno,RecdBy,Rdate,RecIssNo "
        Else
            Qry = Qry & " order by Sno,Rdate,RecIssNo "
        End If
        ' The final query runs on Mycon, which uses TranStr, against the same work table name
        ' built from Node_ID.
        Da = New SqlDataAdapter(Qry, Mycon)
        DS = New DataSet
        ' The DataSet table name also carries Node_ID, and both grids below bind to it by that
        ' name.
        Da.Fill(DS, "SKSuperOutView" & Node_ID)
        ' The header style is taken from the grid and changed in place, so the bold 10-point font
        ' stays on DataView. Setting the local variable to Nothing only drops the reference.
        Dim DGVCN As DataGridViewCellStyle = DataView.ColumnHeadersDefaultCellStyle
        DGVCN.Alignment = DataGridViewContentAlignment.TopLeft
        DGVCN.Font = New Font(DGVCN.Font.FontFamily, 10, DGVCN.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        DGVCN = Nothing
        DGVCN = DataView.DefaultCellStyle
        DGVCN.Font = New Font(DGVCN.Font.FontFamily, 10, DGVCN.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        DGVCN = Nothing
        With DataView
            ' The old binding is cleared before the new table is bound, and the row colours are
            ' set in between.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DS.Tables("SKSuperOutView" & Node_ID)
            .Refresh()
            ' Column indexes follow the order of the final SELECT: 0 CusCode, 1 RDate, 2 RecDate,
            ' 3 BillDate, 4 Amount, 5 RecIss, 6 CusName, 7 RecIssno, 8 RecdBy, 9 RecdAmount, 10
            ' ChqNo, 11 ChqDate, 12 to 16 YearControl to Node_Id, 17 Remarks. Reordering that
            ' SELECT changes which columns these lines hide or size.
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
            ' The column counted second from the end is StaffName, because Remarks1 is last in the
            ' SELECT.
            .Columns(.Columns.Count - 2).Visible = False
            ' This scrolls to the last row, which is the grand total. The total row always exists,
            ' so RowCount is at least 1.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With
        ' MsfView is bound to the same DataTable and given the same hidden columns and widths as
        ' DataView, so both grids show the same layout.
        With MsfView
            ' With no fixed columns, index 0 on MsfView lines up with CusCode, just as it does on
            ' DataView.
            .Cols.Fixed = 0
            .DataSource = Nothing
            .DataSource = DS.Tables("SKSuperOutView" & Node_ID)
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
