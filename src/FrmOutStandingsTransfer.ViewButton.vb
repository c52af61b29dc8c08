' Builds and shows a filtered list of transfer-issue outstanding entries when the View button is
' clicked. A per-node work table, SKOUTSTANDV plus the trimmed Node_ID, is filled by one SELECT
' ... INTO from OutStanding, limited by the date, bill-number, party, node, user and amount
' controls. For six company codes that table is then pruned by parsing the slash-separated Remarks
' field, optionally padded with placeholder rows for missing receipt numbers, and given operator
' names in Remark1. A UNION query over the finished table adds per-RecdBy subtotals and a grand
' total, and the result is bound to DataView and MsfView with matching column layouts, so every
' step depends on the work table built by the steps before it.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(sender As System.Object, e As System.EventArgs) Handles CmdView.Click
        ' FrameView is shown at a fixed position and size with MsfSpecial hidden, and DataView is
        ' sized to sit inside the frame.
        FrameView.Visible = True
        MsfSpecial.Visible = False
        FrameView.Width = 999
        FrameView.Height = 480
        FrameView.Top = 190
        FrameView.Left = 15
        FrameView.Refresh()
        DataView.Height = 380
        DataView.Refresh()
        ' CnView is used only by the data adapter at the end; SqlDataAdapter.Fill opens a closed
        ' connection itself and closes it again afterwards.
        Dim CnView As New SqlClient.SqlConnection
        CnView.ConnectionString = TranStr

        Dim DaMas As SqlClient.SqlDataAdapter
        Dim ms As DataSet
        ' SSql starts as one SELECT ... INTO statement, and each active filter below appends an
        ' AND clause to its WHERE part before it is run.
        Dim SSql As String = ""
        ' SELECT ... INTO creates the work table and fails if a table of that name already exists,
        ' so this call has to run before SKCREATE executes the statement below.
        SKCLEAR("SKOUTSTANDV" & Trim(Node_ID), TranCon)
        ' Amount is the net figure, gross Amount less Discount, TDS and Others with nulls taken as
        ' 0, so 1000 with discount 50 and TDS 20 gives 930, while Amounts keeps the 1000. RecdBy
        ' maps BType RREC, BREC and OREC to labels, and any other value, null included, becomes
        ' CASH. TotAmount sums signed amounts (R positive, anything else negative) over
        ' non-deleted OutStanding rows sharing RefNo, YearControl and RecIssNo. TmpRecIssNo starts
        ' at 0 as bigint and is filled in later. Only non-deleted rows whose Entrypoint begins
        ' with TransferIssue and whose Rdate falls in the inclusive range are taken.
        SSql = "Select (Select Top 1 (case when isnull(Oper_ShName,'')<>'' then isnull(Oper_ShName,'') else isnull(OperName,'') end) from " & MAINDB & ".Dbo.Operator where Oper_Code=O.UpStaff) StaffName,BillNo,BType,ProjectCode,(select top 1 Branch from " & MAINDB & ".Dbo.Branch where Branchcode=O.Branch) BranchName,CusCode,RDate,convert(varchar, Rdate, 103) RecDate,convert(varchar, Billdate, 103) BillDate,(isnull(Amount,0)-(isnull(Discount,0)+isnull(TDS,0)+isnull(Others,0))) Amount,RecIss,(Select Top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=o.cuscode) CusName,RecIssno,(case when isnull(BType,'')='RREC' then 'CREDIT CARD'  when isnull(BType,'')='BREC' then 'CHEQUE' when isnull(BType,'')='OREC' then 'ONLINE' else 'CASH' end ) RecdBy,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,0 Sno,Rno,Amount Amounts,Discount,TDS,Others,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=O.OthersAcCode) OthersAc,(select sum(Case when RecIss='R' then Amount else -Amount end) from Outstanding where isnull(de,'')<>'Y' and RefNo=o.RefNo and YearControl=o.YearControl and RecIssNo=o.RecIssNo) TotAmount,cast(0 as bigint) TmpRecIssNo into SKOUTSTANDV" & Trim(Node_ID) & "  from OutStanding O where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(Entrypoint,'') like ('TransferIssue%') "
        ' The bill-number range applies only when the From box holds a positive number. The To box
        ' is also read with Val, so it must be at least the From value for any row to match.
        If Val(TxtSearchBillNo.Text) > 0 Then
            SSql = SSql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If
        ' The party text carries its code after a backtick: "ABC TRADERS`1045" gives Val("1045") =
        ' 1045. With no backtick InStr returns 0, Mid starts at position 1, and Val of a name
        ' gives 0, so the party is left unfiltered.
        If Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) <> 0 Then
            SSql = SSql & " and cusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' "ALL" or a blank node means no node restriction. Single quotes are doubled so the text
        ' stays a valid SQL literal.
        If Trim(CboNode.Text) <> "ALL" And Trim(CboNode.Text) <> "" Then
            SSql = SSql & " and node_id='" & Replace(Trim(CboNode.Text), "'", "''") & "' "
        End If

        ' The user filter applies only when a backtick is present. upstaff is cast to decimal so
        ' it compares numerically with the value after the backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            SSql = SSql & " and cast(upstaff as decimal(20,5)) =" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If

        ' In the WHERE clause, amount is OutStanding's own gross Amount column, not the net alias
        ' from the select list, so this range is checked before Discount, TDS and Others are taken
        ' off. A zero or blank From box skips the filter.
        If Val(TxtFrAmt.Text) <> 0 Then
            SSql = SSql & " and amount between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        End If
        ' When SKCREATE returns False the method stops with a message, before any later step reads
        ' the work table.
        If SKCREATE(SSql, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
            Exit Sub
        End If
        ' The Remarks processing below runs only for these six company codes, compared trimmed and
        ' upper-cased. Other companies go straight to the report query.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
            Dim DsTmp As SqlClient.SqlDataReader
            DsTmp = Nothing
            Dim MStr As String = ""
            Dim BEmpty As Boolean
            BEmpty = False
            ' The offer to add rows for missing receipt numbers appears only for RECEIPT BOOK NO
            ' and defaults to No. It is asked even when no filter text was entered.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                If MsgBox("Are You Missing Receipt No Show", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Outstandings") = vbYes Then
                    BEmpty = True
                End If
            End If
            ' The per-row pass needs filter text, a filter type, and a type other than NONE.
            ' Otherwise control jumps to EndChk1, leaving every row in place with TmpRecIssNo
            ' still 0.
            If Trim(TxtFilter.Text) <> "" And Trim(CboFilter.Text) <> "" And UCase(Not Trim(CboFilter.Text) = "NONE") Then
                DsTmp = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
            Else
                GoTo EndChk1
            End If
            ' Remarks is read as slash-separated fields, and the filter type picks the field to
            ' compare: RECEIPT BOOK NO uses the first, MANUAL RECEIPT NO the second, COLLECTED BY
            ' the third, RECEIVED BY the fourth, COMPUTERISED BY the fifth, and FULL or PART
            ' PAYMENT the first two characters of the sixth. A compared field counts only if a
            ' slash follows it. Rows that fail, or have too few slashes, are deleted. A filter
            ' type outside this list leaves every row untouched.
            While DsTmp.Read
                MStr = ""
                MStr = Trim(DsTmp("Remarks") & "")
                If Trim(CboFilter.Text) = "RECEIPT BOOK NO" Then
                    If InStr(MStr, "/") > 0 Then
                        ' For Remarks "B12/345/RK/SM/AD/FP" and filter "b12", the case-insensitive
                        ' compare matches, MStr becomes "345/RK/SM/AD/FP", and TmpRecIssNo is set
                        ' to 345. TxtFilter is not trimmed, so a trailing space in it never
                        ' matches.
                        If UCase(TxtFilter.Text) = UCase(Mid(MStr, 1, InStr(MStr, "/") - 1)) Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            ' A matching row whose second field has no slash after it is kept,
                            ' with TmpRecIssNo left at 0.
                            If InStr(MStr, "/") > 0 Then
                                ' Writes go through MainCon and name the table with TRANDB, not
                                ' through TranCon, whose reader is still open. An open
                                ' SqlDataReader keeps its connection busy unless multiple active
                                ' result sets are enabled.
                                If SKCREATE("UpDate " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set TmpRecIssNo=" & Val(UCase(Mid(MStr, 1, InStr(MStr, "/") - 1))) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' A different book number removes the row from the work table only.
                            ' OutStanding itself is never changed here.
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        ' Remarks with no slash at all cannot carry a book number, so the row is
                        ' removed.
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "MANUAL RECEIPT NO" Then
                    ' The first field is skipped and the second is compared. "B12/345/RK" compares
                    ' "345", but "B12/345" is deleted because no slash follows 345.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            ' The empty Then branch keeps matching rows; only a mismatch reaches
                            ' the delete.
                            If UCase(TxtFilter.Text) = UCase(Mid(MStr, 1, InStr(MStr, "/") - 1)) Then
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If

                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "COLLECTED BY" Then
                    ' The first two fields are skipped and the third is compared: "B12/345/RK/SM"
                    ' with filter "rk" is kept.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            If InStr(MStr, "/") > 0 Then
                                If UCase(TxtFilter.Text) = UCase(Mid(MStr, 1, InStr(MStr, "/") - 1)) Then
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "RECEIVED BY" Then
                    ' Three fields are skipped and the fourth, which needs a slash after it, is
                    ' compared.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            If InStr(MStr, "/") > 0 Then
                                MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                If InStr(MStr, "/") > 0 Then
                                    If UCase(TxtFilter.Text) = UCase(Mid(MStr, 1, InStr(MStr, "/") - 1)) Then
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "COMPUTERISED BY" Then
                    ' Four fields are skipped and the fifth, which needs a slash after it, is
                    ' compared.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            If InStr(MStr, "/") > 0 Then
                                MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                If InStr(MStr, "/") > 0 Then
                                    MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                    If InStr(MStr, "/") > 0 Then
                                        If UCase(TxtFilter.Text) = UCase(Mid(MStr, 1, InStr(MStr, "/") - 1)) Then
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "FULL PAYMENT" Then
                    ' After five slashes, the remainder must start with FP, ignoring case. Only
                    ' two characters are checked, so "B12/345/RK/SM/AD/FPX" is kept, while
                    ' "B12/345/RK/SM/AD" is deleted for lacking the fifth slash.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            If InStr(MStr, "/") > 0 Then
                                MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                If InStr(MStr, "/") > 0 Then
                                    MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                    If InStr(MStr, "/") > 0 Then
                                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                        If "FP" = UCase(Mid(MStr, 1, 2)) Then
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                ElseIf Trim(CboFilter.Text) = "PART PAYMENT" Then
                    ' Same walk as FULL PAYMENT, but the sixth field must start with PP.
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            MStr = Mid(MStr, InStr(MStr, "/") + 1)
                            If InStr(MStr, "/") > 0 Then
                                MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                If InStr(MStr, "/") > 0 Then
                                    MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                    If InStr(MStr, "/") > 0 Then
                                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                                        If "PP" = UCase(Mid(MStr, 1, 2)) Then
                                        Else
                                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                                Exit Sub
                                            End If
                                        End If
                                    Else
                                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                            Exit Sub
                                        End If
                                    End If
                                Else
                                    If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                        Exit Sub
                                    End If
                                End If
                            Else
                                If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                    MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                    Exit Sub
                                End If
                            End If
                        Else
                            If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    Else
                        If SKCREATE("Delete from " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                            Exit Sub
                        End If
                    End If
                End If
            End While
' Reached after the filter pass, or directly when no filter was set.
EndChk1:
            MStr = ""
            ' Fills gaps in receipt-book numbers. With start 100, end 103 and existing TmpRecIssNo
            ' values 100 and 102, rows are inserted for 101 and 103 with only TmpRecIssNo, RecdBy
            ' '' and Sno 0 set. A cancelled InputBox gives Val("") = 0, and a start above the end
            ' runs no iterations. If the filter pass was skipped, every row still has TmpRecIssNo
            ' 0, so every number in the range gets a placeholder.
            If Trim(CboFilter.Text) = "RECEIPT BOOK NO" And BEmpty = True Then
                Dim St1, EndNo, i As Integer
                St1 = Val(InputBox("Enter the Start Number"))
                EndNo = Val(InputBox("Enter the End Number"))
                For i = St1 To EndNo
                    DsTmp = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " where TmpRecIssNo=" & i & "", TranCon)
                    ' A number already present skips the insert by jumping to EndInsert at the
                    ' bottom of the loop.
                    If DsTmp.Read = True Then GoTo EndInsert
                    If SKCREATE("insert into " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " (TmpRecIssNo,RecdBy,Sno) values (" & i & ",'',0)", MainCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                        Exit Sub
                    End If
EndInsert:
                Next
            End If
            ' Second pass over every remaining row. The third Remarks field, which needs a slash
            ' after it, is an operator short name. "B12/345/RK/SM" looks up Oper_ShName 'RK' and
            ' stores that operator's OperName in Remark1, or NULL when none matches. Placeholder
            ' rows have null Remarks and are skipped. Operator is unqualified here, so it resolves
            ' in MainCon's current database, unlike the MAINDB-qualified lookups in the first
            ' query.
            DsTmp = SKDATA("Select * from SKOUTSTANDV" & Trim(Node_ID) & " Order by Rno", TranCon)
            While DsTmp.Read
                MStr = Trim(DsTmp("remarks") & "")
                If InStr(MStr, "/") > 0 Then
                    MStr = Mid(MStr, InStr(MStr, "/") + 1)
                    If InStr(MStr, "/") > 0 Then
                        MStr = Mid(MStr, InStr(MStr, "/") + 1)
                        If InStr(MStr, "/") > 0 Then
                            If SKCREATE("Update " & TRANDB & ".Dbo.SKOUTSTANDV" & Trim(Node_ID) & " Set Remark1=(select top 1 OperName from Operator where Oper_ShName='" & Replace(Mid(MStr, 1, InStr(MStr, "/") - 1), "'", "''") & "') where Rno=" & Val(DsTmp("Rno") & ""), MainCon) = False Then
                                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "Outstandings")
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End While
        End If
        ' Detail rows get Sno 0, and Amount is signed by RecIss: R positive, anything else
        ' negative. RecdAmount carries TotAmount. The column order of this first SELECT names the
        ' union's columns and fixes the grid indexes used below.
        SSql = "Select CusCode,RDate,RecDate,BillDate,(case when RecIss='R' then Amount else -Amount end) Amount,RecIss,CusName,RecIssno,RecdBy,TotAmount RecdAmount,ChqNo,ChqDate,YearControl,RefNo,CashCounterCode,Branch,Node_Id,Remarks,Remark1,InvoiceNo,Amounts,Discount,TDS,Others,OthersAc,TmpRecIssNo,0 Sno,BillNo,BranchName,ProjectCode,BType,StaffName from SKOUTSTANDV" & Trim(Node_ID) & " "
        ' Grand-total row with Sno 2 and CusName TOTAL. An aggregate without GROUP BY always
        ' returns exactly one row, even from an empty table. Amount and Amounts are signed sums,
        ' while Discount, TDS and Others are plain sums. A receipt of net 930 and an issue of 300
        ' total 630.
        SSql = SSql & " union all " & _
                "Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,Null RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,2 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName from SKOUTSTANDV" & Trim(Node_ID) & " O "
        ' One subtotal row per RecdBy value with Sno 1, keeping RecdBy so each shows its label,
        ' such as CASH. Placeholder rows with RecdBy '' form a group of their own.
        SSql = SSql & " union all " & _
                 "Select Null CusCode,Null RDate,Null RecDate,Null BillDate,sum((case when RecIss='R' then Amount else -Amount end)) Amount,Null RecIss,'TOTAL' CusName,Null RecIssno,RecdBy,Null RecdAmount,Null ChqNo,Null ChqDate,Null YearControl,Null RefNo,Null CashCounterCode,Null Branch,Null Node_Id,Null Remarks,Null Remark1,Null InvoiceNo,sum((case when RecIss='R' then Amounts else -Amounts end)) Amounts,sum(Discount) Discount,sum(TDS) TDS,sum(Others) Others,Null OthersAc,Null TmpRecIssNo,1 Sno,Null BillNo,Null BranchName,Null ProjectCode,Null Btype,Null StaffName from SKOUTSTANDV" & Trim(Node_ID) & " O group by RecdBy "

        ' For the same six company codes, the user chooses between the abstract report, a
        ' collector-wise order, and the default order.
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRRC0" Or UCase(Trim(compcode)) = "SRR01" Then
            ' Yes hands over to OutstandingAbstruct and leaves before the grids are bound. The
            ' work table stays as built above.
            If MsgBox("Abstruct Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Outstandings") = vbYes Then
                OutstandingAbstruct()
                Exit Sub
            End If
            ' ORDER BY applies to the whole union, using the first SELECT's column names. Sorting
            ' on Sno first puts details, then RecdBy subtotals, then the grand total.
            ' Collector-wise then sorts details by Remark1, the operator name filled in above,
            ' followed by date, receipt number and placeholder number.
            If MsgBox("Collector Wise Report", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Outstandings") = vbYes Then
                SSql = SSql & " order by Sno,Remark1,Rdate,RecIssNo,TmpRecIssNo "
            Else
                ' With ChkRecdBy checked, details are grouped by payment label before date and
                ' receipt number.
                If ChkRecdBy.Checked = True Then
                    SSql = SSql & " order by Sno,RecdBy,Rdate,RecIssNo "
                Else
                    SSql = SSql & " order by Sno,Rdate,RecIssNo "
                End If
            End If
        Else
            If ChkRecdBy.Checked = True Then
                SSql = SSql & " order by Sno,RecdBy,Rdate,RecIssNo "
            Else
                SSql = SSql & " order by Sno,Rdate,RecIssNo "
            End If
        End If
        ' The DataSet table is named with Node_ID, and both grids below bind to it by that same
        ' name.
        DaMas = New SqlClient.SqlDataAdapter(SSql, CnView)
        ms = New DataSet
        DaMas.Fill(ms, "SKSuperOutView" & Node_ID)
        Dim MyGrid As DataGridView = DataView
        ' Header and cell fonts become 10 point bold, keeping the current family and any existing
        ' style flags.
        With MyGrid.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With MyGrid.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With MyGrid
            ' Clearing DataSource first drops the columns generated for the previous result, so
            ' the index-based settings below apply to the new table's columns.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ms.Tables("SKSuperOutView" & Node_ID)
            .Refresh()
            ' Indexes follow the first SELECT: 0 CusCode and 1 RDate are hidden, 2 to 4 are
            ' RecDate, BillDate and Amount, 5 RecIss is hidden, 6 CusName, 7 RecIssno, 8 RecdBy, 9
            ' RecdAmount, 10 ChqNo, 11 ChqDate, 12 to 16 are hidden, and 17 is Remarks. Adding or
            ' moving a column in SSql shifts all of these.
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
            ' The union has 32 columns, so Count - 2 is index 30, BType.
            .Columns(.Columns.Count - 2).Visible = False
            ' Scrolls to the last row, which after sorting by Sno is the grand total. The total
            ' query always supplies at least one row.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
            .Refresh()
        End With

        ' MsfView binds to the same table with the same widths and hidden columns as DataView.
        ' Fixed is set to 0 before binding, so Cols(n) counts from the first data column. Unlike
        ' DataView, BType stays visible here.
        With MsfView
            .Cols.Fixed = 0
            .DataSource = Nothing
            .DataSource = ms.Tables("SKSuperOutView" & Node_ID)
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
