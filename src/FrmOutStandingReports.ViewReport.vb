Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the outstanding report in two stages. First it selects filtered, netted rows from
    ''' outstanding into the per-node table SKOutStandinR&lt;Node_ID&gt;. Then it queries that table
    ''' into Msf (summary/detail) or MsfDetail (ageing ranges). Range mode also fills MsfDetailExcel
    ''' with a per-bill listing.
    ''' </summary>
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Dim SSQL As String
        Dim Rs_OutStand As SqlDataAdapter
        Dim DslOutStand As DataSet
        Dim ConOutStand As SqlConnection
        ConOutStand = New SqlConnection
        ConOutStand.ConnectionString = TranStr
        ' SELECT ... INTO fails if the target table exists, so the per-node table is cleared
        ' first. Node_ID in the name keeps each workstation's working table separate.
        Call SKCLEAR("SKOutStandinR" & Trim(Node_ID), TranCon)

        MsfTrans.Visible = False


        ' Range mode always takes the per-bill table below, as its day buckets read each bill's
        ' No_Days, which the summary table leaves null.
        If ChkSummary.Checked = True And ChkRange.Checked = False Then
            ' Amount nets issues against everything else. Issues of 10,000 and receipts of 4,000
            ' give IssAmt 10,000, RecdAmt 4,000 and Amount 6,000. A RecIss value other than 'I' or
            ' 'R' still lowers Amount but is not counted in RecdAmt.
            SSQL = "select isnull(Metal,'') Metal,sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,Null InvoiceNo,Null RecIssNo,Null RepName," _
                   & "Null RepCode,(select top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CellNo,(select top 1 MSMENo from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) MSMENo,Null No_Days,"
            SSQL = SSQL & "sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,"
            ' Rno 0 marks data rows in the working table. The appended total row uses Rno 1 and
            ' CusCode 0, and later queries drop it with Rno<>1.
            SSQL = SSQL & "Null DueDate,Null BillNo,Null RDate,CusCode,0 Rno into SKOutStandinR" & Trim(Node_ID) & " from outstanding D "
            ' The to-date is sent as a literal with no time part, so it compares as midnight of
            ' that day.
            SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
            ' Bill numbers starting with JO or JR are left out unless chkOrder is checked.
            If chkOrder.Checked = False Then
                SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If
            ' Combo items hold text and code separated by a backtick; only the part after it is
            ' used. With no backtick InStr returns 0 and Mid takes the whole text.
            If Trim(CboTranType.Text) <> "ALL" And Trim(CboTranType.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "')"
            End If
            If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
            End If

            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                ' Val keeps only a number in the SQL; a zero or non-numeric code adds no customer
                ' filter.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            ' Unlike the other combos there is no ALL check here; any non-blank text is matched as
            ' an MSME number.
            If Trim(CboMSME.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
            End If
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                End If
            End If
            ' The metal is looked up by name. An unknown name makes the subquery NULL, the
            ' equality never holds, and the report comes back empty.
            If Trim(CboMetal.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                    ' Picks whole bills that have any live row for the salesman, so receipts on
                    ' those bills count even when they carry no salesman.
                    SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                End If
            End If
            ' The HAVING drops metal/customer pairs that net to zero.
            SSQL = SSQL & " group by isnull(Metal,''),CusCode having sum(case when RecIss='I' then amount else -amount end)<>0"
            ' UNION ALL matches columns by position and takes names from the first select. Any
            ' column added to the first select needs a matching expression at the same position
            ' here.
            If ChkRange.Checked = False Then
                SSQL = SSQL & " union all select isnull(Metal,'') Metal,sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,Null InvoiceNo,Null RecIssno,'TOTAL' CusName,Null RepName,Null RepCode,Null Cell,Null MSMENo,null No_Days,sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,Null DueDate,Null BillNo,Null RDate,0 CusCode,1 Rno from outstanding D "
                SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
                If chkOrder.Checked = False Then
                    SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
                End If
                If Trim(CboTranType.Text) <> "ALL" And Trim(CboTranType.Text) <> "" Then
                    SSQL = SSQL & " and isnull(D.TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "')"
                End If
                If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                    SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
                End If
                If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                    If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboMSME.Text) <> "" Then
                    SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
                End If
                If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboMetal.Text) <> "" Then
                    SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                End If
                If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                    End If
                End If
                SSQL = SSQL & " group by isnull(Metal,'') "
            End If
        Else
            ' Detail mode keeps one row per metal, invoice, bill and customer. Per-bill values
            ' such as first invoice, first RecIssNo (by RDate then UpTime) and salesman come from
            ' correlated subqueries over live rows of the same bill and customer.
            SSQL = "select isnull(D.Metal,'') Metal,sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,"
            SSQL = SSQL & "(select top 1 InvoiceNo from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(InvoiceNo,'')<>''  and CusCode=D.CusCode) InvoiceNo,"
            SSQL = SSQL & "(select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=d.billno and CusCode=D.CusCode Order by RDate,UpTime) RecIssNo,"
            SSQL = SSQL & "(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=(select top 1 SalesMan from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(Salesman,0)<>0 and CusCode=D.CusCode)) RepName,"
            SSQL = SSQL & "(select top 1 SalesMan from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(Salesman,0)<>0 and CusCode=D.CusCode) RepCode,"
            SSQL = SSQL & "(select top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CellNo,(select top 1 MSMENo from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) MSMENo,datediff(d,"
            ' No_Days counts day boundaries from the bill's earliest RDate to the to-date. A first
            ' entry 45 days before the to-date gives 45.
            SSQL = SSQL & "(select top 1 RDate from outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode order by RDate)," & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') No_Days,"
            ' Bill_Days measures the same span from the earliest BillDate instead of RDate.
            SSQL = SSQL & "datediff(d,(select min(BillDate) from outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode)," & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') Bill_Days,"
            SSQL = SSQL & "sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,"
            ' Falls back to the earliest RDate when the bill has no due date.
            SSQL = SSQL & "(select top 1 isnull(min(DueDate),min(RDate)) from outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode) DueDate,"
            SSQL = SSQL & "BillNo,(select top 1 min(RDate) from OutStanding where BillNo=D.billNo and isnull(de,'')<>'Y' and CusCode=D.CusCode) RDate,(select top 1 min(BillDate) from OutStanding where BillNo=D.billNo and isnull(de,'')<>'Y' and CusCode=D.CusCode) BillDate,CusCode,0 Rno into SKOutStandinR" & Trim(Node_ID) & " from outstanding D "
            SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
            If chkOrder.Checked = False Then
                SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If
            If Trim(CboTranType.Text) <> "ALL" And Trim(CboTranType.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "')"
            End If
            If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMSME.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
            End If
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMetal.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                End If
            End If
            ' The raw InvoiceNo is part of the grouping, so rows of one bill with different
            ' InvoiceNo values stay separate here. The display queries regroup them by BillNo.
            SSQL = SSQL & " group by isnull(D.Metal,''),InvoiceNo,billno,CusCode having sum(case when RecIss='I' then amount else -amount end)<>0"
            If ChkRange.Checked = False Then
                SSQL = SSQL & " union all select isnull(D.Metal,'') Metal,sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,Null InvoiceNo,Null RecIssno,'TOTAL' CusName,Null RepName,Null RepCode,Null Cell,Null MSMENo,null No_Days,null Bill_Days,sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,Null DueDate,Null BillNo,Null RDate,Null BillDate,0 CusCode,1 Rno " & _
                "from outstanding D "

                SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
                SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
                If chkOrder.Checked = False Then
                    SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
                End If
                If Trim(CboTranType.Text) <> "ALL" And Trim(CboTranType.Text) <> "" Then
                    SSQL = SSQL & " and isnull(D.TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "')"
                End If
                If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                    SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
                End If

                If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                    If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboMSME.Text) <> "" Then
                    SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
                End If
                If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                    End If
                End If
                If Trim(CboMetal.Text) <> "" Then
                    SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
                End If
                If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                    If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                        SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                    End If
                End If
                SSQL = SSQL & " group by isnull(D.Metal,'')"
            End If
        End If


        ' Stops when SKCREATE reports False, before any query reads a working table that may not
        ' exist.
        If SKCREATE(SSQL, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Prakash")
            Exit Sub
        End If

        ' Range mode also builds SKOutStandinR1, a per-bill copy without the metal column, and
        ' then lists bills into MsfDetailExcel.
        If ChkRange.Checked = True Then
            Call SKCLEAR("SKOutStandinR1" & Trim(Node_ID), TranCon)
            SSQL = "select sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,"
            SSQL = SSQL & "(select top 1 InvoiceNo from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(InvoiceNo,'')<>''  and CusCode=D.CusCode) InvoiceNo,"
            SSQL = SSQL & "(select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=d.billno and CusCode=D.CusCode Order by RDate,UpTime) RecIssNo,"
            SSQL = SSQL & "(select top 1 OperName from " & MAINDB & ".Dbo.Operator where Oper_Code=(select top 1 SalesMan from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(Salesman,0)<>0 and CusCode=D.CusCode)) RepName,"
            SSQL = SSQL & "(select top 1 SalesMan from outstanding where isnull(de,'')<>'Y' and billno=d.billno and isnull(Salesman,0)<>0 and CusCode=D.CusCode) RepCode,"
            SSQL = SSQL & "(select top 1 CusName from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CusName,(select top 1 Cell from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) CellNo,(select top 1 MSMENo from " & MAINDB & ".Dbo.customer where cuscode=d.cuscode) MSMENo,datediff(d,"
            SSQL = SSQL & "(select top 1 RDate from outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode order by RDate)," & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') No_Days,"
            SSQL = SSQL & "sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,"
            SSQL = SSQL & "(select top 1 isnull(min(DueDate),min(RDate)) from outstanding where BillNo=D.BillNo and isnull(de,'')<>'Y' and CusCode=D.CusCode) DueDate,"
            SSQL = SSQL & "BillNo,(select top 1 min(RDate) from OutStanding where BillNo=D.billNo and isnull(de,'')<>'Y' and CusCode=D.CusCode) RDate,CusCode,0 Rno into SKOutStandinR1" & Trim(Node_ID) & " from outstanding D "
            SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
            If chkOrder.Checked = False Then
                SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If
            If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMSME.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
            End If
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMetal.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                End If
            End If
            SSQL = SSQL & " group by InvoiceNo,billno,CusCode having sum(case when RecIss='I' then amount else -amount end)<>0"
            SSQL = SSQL & " union all select sum(case when RecIss='R' then Amount else 0 end) RecdAmt,sum(case when RecIss='I' then Amount else 0 end) IssAmt,Null Sno,Null InvoiceNo,Null RecIssNo,'TOTAL' CusName,Null RepName,Null RepCode,Null Cell,Null MSMENo,null No_Days,sum(case when RecIss='I' then amount else -amount end) Amount,Null Remarks,Null DueDate,Null BillNo,Null RDate,0 CusCode,1 Rno from outstanding D "

            SSQL = SSQL & " where isnull(de,'')<>'Y' and RDate<='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "
            SSQL = SSQL & " and isnull(D.Flag,'') not in ('DRI') "
            If chkOrder.Checked = False Then
                SSQL = SSQL & " and isnull(D.BillNo,'') not like 'JO%' and isnull(BillNo,'') not like 'JR%'"
            End If
            If Trim(CboTranType.Text) <> "ALL" And Trim(CboTranType.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.TranType,'') in('" & Replace(Trim(Mid(CboTranType.Text, InStr(CboTranType.Text, "`") + 1)), "'", "''") & "')"
            End If
            If Trim(CboCategory.Text) <> "ALL" And Trim(CboCategory.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(select distinct cuscode from " & MAINDB & ".Dbo.customer where category='" & Replace(Trim(CboCategory.Text), "'", "''") & "')"
            End If
            If Trim(CmbParty.Text) <> "ALL" And Trim(CmbParty.Text) <> "" Then
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and D.CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMSME.Text) <> "" Then
                SSQL = SSQL & " and D.CusCode in(Select CusCode from " & MAINDB & ".Dbo.Customer where isnull(MSMENo,'')='" & Replace(Trim(CboMSME.Text), "'", "''") & "')"
            End If
            If Trim(CboBranch.Text) <> "" And Trim(CboBranch.Text) <> "ALL" Then
                If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                End If
            End If
            If Trim(CboProject.Text) <> "" And Trim(CboProject.Text) <> "ALL" Then
                If Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.ProjectCode,0)=" & Val(Trim(Mid(CboProject.Text, InStr(Trim(CboProject.Text), "`") + 1)))
                End If
            End If
            If Trim(CboMetal.Text) <> "" Then
                SSQL = SSQL & " and isnull(D.Metal,'')=(select top 1 MetalCode from " & MAINDB & ".Dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') "
            End If
            If Trim(CboStaff.Text) <> "" And Trim(CboStaff.Text) <> "ALL" Then
                If Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) > 0 Then
                    SSQL = SSQL & " and isnull(d.BILLNO,'') IN(SELECT distinct isnull(BillNo,'') FROM OUTSTANDING WHERE ISNULL(DE,'')<>'Y' AND ISNULL(SALESMAN,0)=" & Val(Trim(Mid(CboStaff.Text, InStr(Trim(CboStaff.Text), "`") + 1))) & ") "
                End If
            End If
            If SKCREATE(SSQL, TranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Prakash")
                Exit Sub
            End If
            ' BillNos shows the invoice number when present, otherwise the RecIssNo. Both are cast
            ' to varchar(20) so the CASE has one type.
            SSQL = "Select 0 Sno,CusName,CellNo,MSMENo,BillNo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else cast(RecIssNo as varchar(20)) end) BillNos,min(RDate) RDate,sum(IssAmt) TotAmt,Sum(RecdAmt) RecdAmt,sum(Amount) BalAmount,max(No_Days) No_Days,null Remarks,min(DueDate) DueDate,CusCode,0 Rno,RecIssNo,CusName CusName1 from SKOutStandinR" & Trim(Node_ID) & " "
            ' Only bills whose net across the working table is nonzero are listed. A null bill
            ' number is grouped as '' on both sides of the IN.
            SSQL = SSQL & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0) "
            SSQL = SSQL & " group by RecIssNo,billno, cusname,cellno,MSMENo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else cast(RecIssNo as varchar(20)) end) ,cuscode  "
            ' Groups by customer so each customer gets one subtotal row. It reads the same
            ' per-bill nonzero filter as the detail rows, so the subtotals add up to the rows
            ' above them.
            SSQL = SSQL & " union all Select Null Sno,'TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNo,Null BillNos,Null RDate,sum(IssAmt) TotAmt,Sum(RecdAmt) RecdAmt,sum(Amount) BalAmount,Null No_Days,Null Remarks,Null DueDate,CusCode,1 Rno,Null RecIssNo,CusName CusName1 from SKOutStandinR" & Trim(Node_ID) & " "
            SSQL = SSQL & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0) group by cuscode,CusName  "
            SSQL = SSQL & " union all Select Null Sno,'GRAND TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNo,Null BillNos,Null RDate,sum(IssAmt) TotAmt,sum(RecdAmt) RecdAmt,sum(Amount) Amount,Null No_Days,Null Remarks,Null DueDate,max(CusCode) CusCode,2 Rno,Null RecIssNo,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZ' CusName1 from SKOutStandinR" & Trim(Node_ID) & " "
            SSQL = SSQL & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0) "
            ' In SQL Server NULLs sort last under DESC, so each customer's TOTAL row (No_Days
            ' null, Rno 1) follows that customer's bills. CusName1 carries the customer name for
            ' sorting. The grand total's run of Z's sorts it after every customer.
            SSQL = SSQL & " order by CusName1,CusCode,No_Days desc, Rno asc "

            Rs_OutStand = New SqlDataAdapter(SSQL, TranStr)
            DslOutStand = New DataSet
            Rs_OutStand.Fill(DslOutStand, "OutStandReportsTranDetailss" & Node_ID)

            ' These indexes follow the position of columns in the select list; reordering the
            ' select moves which column each setting hits.
            With MsfDetailExcel
                .DataSource = Nothing
                .DataSource = DslOutStand.Tables("OutStandReportsTranDetailss" & Node_ID)
                .Cols(0).Width = 50
                .Cols(1).Width = 300
                .Cols(2).Width = 125
                .Cols(3).Visible = False
                .Cols(4).Width = 150
                .Cols(5).Width = 100
                .Cols(6).Width = 100
                .Cols(7).Width = 100
                .Cols(8).Width = 100
                .Cols(9).Width = 75
                .Cols(10).Visible = False
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Visible = False
                .Refresh()
            End With

            Dim irec As Integer
            Dim ino As Integer
            irec = 0
            ino = 0
            ' Row 0 is the header and the last row is the grand total, so both are skipped.
            ' Serials restart after every non-zero Rno row, while irec counts all data rows.
            ' Customers with 3 and 2 bills number 1,2,3,(total),1,2, and the last row shows 5.
            For i = 1 To MsfDetailExcel.Rows.Count - 2
                If Val(MsfDetailExcel.Item(i, "Rno") & "") = 0 Then
                    irec = irec + 1

                    ino = ino + 1
                    MsfDetailExcel.Item(i, 0) = ino
                Else
                    ino = 0
                End If


            Next
            ' The query's ordering guarantees the last row is the grand total; the overall bill
            ' count is written into its first cell.
            MsfDetailExcel.Item(MsfDetailExcel.Rows.Count - 1, 0) = irec

            Dim Style As CellStyle
            Dim Style6 As CellStyle
            Dim Style0 As CellStyle
            Dim Style2 As CellStyle
            Dim Style5 As CellStyle
            Dim Style3 As CellStyle
            Dim Style1 As CellStyle
            Dim Style4 As CellStyle

            Style1 = Nothing
            Style1 = MsfDetailExcel.Styles.Add("Yellow")
            Style1.BackColor = Color.Yellow

            Style6 = Nothing
            Style6 = MsfDetailExcel.Styles.Add("Cyan")
            Style6.BackColor = Color.Cyan

            Style0 = Nothing
            Style0 = MsfDetailExcel.Styles.Add("White")
            Style0.BackColor = Color.White

            Style = Nothing
            Style = MsfDetailExcel.Styles.Add("Blue")
            Style.BackColor = Color.MediumPurple

            Style2 = Nothing
            Style2 = MsfDetailExcel.Styles.Add("Green")
            Style2.BackColor = Color.LightGreen

            Style5 = Nothing
            Style5 = MsfDetailExcel.Styles.Add("Rose")
            Style5.BackColor = Color.DeepPink

            Style4 = Nothing
            Style4 = MsfDetailExcel.Styles.Add("Gray")
            Style4.BackColor = Color.LightGray

            Style3 = Nothing
            Style3 = MsfDetailExcel.Styles.Add("Orange")
            Style3.BackColor = Color.Orange

            Dim Style7 As CellStyle
            Style7 = Nothing
            Style7 = MsfDetailExcel.Styles.Add("Red")
            Style7.BackColor = Color.LightPink

            ' The header row is yellow, data rows (Rno 0) keep the grid default, customer totals
            ' (Rno 1) are grey and the grand total (Rno 2) is cyan.
            For i = 0 To MsfDetailExcel.Rows.Count - 1
                If i = 0 Then
                    For j = 0 To MsfDetailExcel.Cols.Count - 1
                        MsfDetailExcel.SetCellStyle(i, j, Style1)
                    Next
                    GoTo NxtStep1
                End If
                If Val(MsfDetailExcel.Item(i, "Rno")) = 0 Then
                    GoTo NxtStep1
                End If
                If Val(MsfDetailExcel.Item(i, "Rno")) = 1 Then
                    For j = 0 To MsfDetailExcel.Cols.Count - 1
                        MsfDetailExcel.SetCellStyle(i, j, Style4)
                    Next
                ElseIf Val(MsfDetailExcel.Item(i, "Rno")) = 2 Then
                    For j = 0 To MsfDetailExcel.Cols.Count - 1
                        MsfDetailExcel.SetCellStyle(i, j, Style6)
                    Next
                Else
                    For j = 0 To MsfDetailExcel.Cols.Count - 1
                        MsfDetailExcel.SetCellStyle(i, j, Style0)
                    Next
                End If
NxtStep1:
            Next
        End If

        If ChkRange.Checked = False Then
            If ChkSummary.Checked = True Then
                ' Summary layout per metal: a heading row (Rno -1, metal name in CusName),
                ' customer rows (Rno 0) and a metal total (Rno 1). A grand total (Rno 999) comes
                ' last. Ordering by metal then Rno gives heading, customers, total.
                SSQL = "Select 0 Sno,Null RepName,Null RepCode,CusName,CellNo,MSMENo,Null BillNos,Null Rec_No,Null Dates,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,Null Remarks,Null DueDate,Null CrDays,Null BillNo,CusCode,Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                ' Rno<>1 drops the total row stored in the working table so it is not counted
                ' twice.
                SSQL = SSQL & " where ISNULL(Rno,0)<>1 and  isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  "
                SSQL = SSQL & " group by isnull(Metal,'') ,cusname,cellno,MSMENo,CusCode,Rno "
                ' The operator comes from SqlCompareOperator and the amount from Val, so text that
                ' is not a number compares against 0. Without a filter, only nonzero balances are
                ' kept.
                If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                    SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                Else
                    SSQL = SSQL & " having isnull(SUM(Amount),0)<>0"
                End If
                SSQL = SSQL & " union all"
                ' The heading shows NULL when the metal code has no row in Metal.
                SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,(select top 1 MetalName from " & MAINDB & ".dbo.Metal where Metalcode=isnull(Metal,'')) CusName,Null CellNo,Null MSMENo,Null BillNos,"
                SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,Null RecdAmt,Null IssAmt,cast(null as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,-1 Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " group by billno having isnull(SUM(Amount),0)<>0) "
                If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                    ' Heading and total rows test a customer's balance summed across all metals.
                    ' Data rows above test it per metal and customer.
                    SSQL = SSQL & " and CusCode in(select distinct CusCode from SKOutStandinR" & Trim(Node_ID) & " group by CusCode having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & ") "
                End If
                SSQL = SSQL & " group by isnull(Metal,'') "

                SSQL = SSQL & " union all"
                SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,'TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNos,"
                SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,1 Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " group by billno having isnull(SUM(Amount),0)<>0)"
                If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                    SSQL = SSQL & " and CusCode in(select distinct CusCode from SKOutStandinR" & Trim(Node_ID) & " group by CusCode having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & ") "
                End If
                SSQL = SSQL & " group by isnull(Metal,'') "

                SSQL = SSQL & " union all"
                SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,'GRAND TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNos,"
                SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                ' The run of Z's in Metal sorts the grand total after every real metal code.
                SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,999 Rno,'ZZZZZZZZZZZzzz' Metal from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                SSQL = SSQL & " group by billno having isnull(SUM(Amount),0)<>0) "
                If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                    SSQL = SSQL & " and CusCode in(select distinct CusCode from SKOutStandinR" & Trim(Node_ID) & " group by CusCode having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & ") "
                End If
                SSQL = SSQL & " order by isnull(Metal,''),rno"
                If RadioName.Checked = True Then
                    SSQL = SSQL + ",CusName, No_Days desc"
                Else
                    SSQL = SSQL & ", No_Days desc, CusName asc"
                End If
            Else
                ' A blank operator or a day count of 0 disables the days filter. This branch has
                ' no metal grouping, heading or subtotal rows.
                If Trim(CboDays.Text) <> "" And Val(TxtDays.Text) <> 0 Then

                    ' CrDays is the span from the earliest bill date to the earliest due date; a
                    ' due date 15 days after the bill date gives 15. Style 103 renders the dates
                    ' as dd/mm/yyyy text.
                    SSQL = "Select Sno,RepName,RepCode,CusName,CellNo,MSMENo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else '' end) BillNos,RecIssNo Rec_No,convert(varchar,min(RDate),103) Dates,convert(varchar,min(BillDate),103) BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,max(No_Days) No_Days,max(Bill_Days) Bill_Days,Null Remarks,min(DueDate) DueDate,datediff(d,min(BillDate),min(DueDate)) CrDays,BillNo,CusCode,Rno from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  and isnull(Rno,0) in(0) "
                    SSQL = SSQL & " group by RecIssNo,sno,repname,repcode,cusname,cellno,MSMENo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else '' end),BillNo,CusCode,Rno "
                    ' The test uses the oldest age in the bill; ">" with 30 keeps bills whose
                    ' first entry is more than 30 days before the to-date.
                    SSQL = SSQL & " having max(No_Days)" & SqlCompareOperator(CboDays.Text) & Val(TxtDays.Text) & " "

                    SSQL = SSQL & " union all Select Null Sno,'' RepName,Null RepCode,'TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNos,Null Rec_No,Null RDate,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,1 Rno from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " where isnull(Rno,0) in(0) "
                    SSQL = SSQL & " group by BillNo "
                    ' The total applies the same bill and age test as the rows above it, so both
                    ' agree.
                    SSQL = SSQL & " having isnull(SUM(Amount),0)<>0 and max(No_Days)" & SqlCompareOperator(CboDays.Text) & Val(TxtDays.Text) & ") "
                    SSQL = SSQL & " order by rno"
                    If RadioName.Checked = True Then
                        SSQL = SSQL + ",CusName, No_Days desc"
                    Else
                        SSQL = SSQL & ", No_Days desc, CusName asc"
                    End If
                Else
                    SSQL = "Select Sno,RepName,RepCode,CusName,CellNo,MSMENo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else '' end) BillNos,RecIssNo Rec_No,convert(varchar,min(RDate),103) Dates,convert(varchar,min(BillDate),103) BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,max(No_Days) No_Days,max(Bill_Days) Bill_Days,Null Remarks,min(DueDate) DueDate,datediff(d,min(BillDate),min(DueDate)) CrDays,BillNo,CusCode,Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where ISNULL(Rno,0)<>1 and  isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  "
                    SSQL = SSQL & " group by isnull(Metal,'') ,RecIssNo,sno,repname,repcode,cusname,cellno,MSMENo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else '' end),BillNo,CusCode,Rno "

                    If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                        SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                    End If
                    SSQL = SSQL & " union all"
                    ' Customer subtotals keep Rno 0 and are marked only by the "[TOTAL]" suffix,
                    ' which the display loop looks for to skip numbering and colour them yellow.
                    ' Any customer name already containing "[TOTAL]" would be treated the same
                    ' way. With name ordering, "Name[TOTAL]" sorts right after that name's bills.
                    ' With days ordering, its null No_Days puts it after all bills of the metal.
                    SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,isnull(CusName,'') + '[TOTAL]' CusName,Null CellNo,Null MSMENo,Null BillNos,"
                    SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                    SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,0 Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " group by billno "
                    If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                        SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                    Else
                        SSQL = SSQL & " having isnull(SUM(Amount),0)<>0"
                    End If
                    ' The closing bracket ends the bill-number subquery; the GROUP BY belongs to
                    ' the outer subtotal select.
                    SSQL = SSQL & ") group by isnull(Metal,''),isnull(CusName,'') "
                    SSQL = SSQL & " union all"
                    SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,'TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNos,"
                    SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                    SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,1 Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " group by billno "
                    If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                        SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                    Else
                        SSQL = SSQL & " having isnull(SUM(Amount),0)<>0"
                    End If
                    SSQL = SSQL & ") group by isnull(Metal,'') "

                    SSQL = SSQL & " union all"
                    SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,(select top 1 MetalName from " & MAINDB & ".dbo.Metal where Metalcode=isnull(Metal,'')) CusName,Null CellNo,Null MSMENo,Null BillNos,"
                    SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDates,Null RecdAmt,Null IssAmt,cast(null as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                    SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,-1 Rno,isnull(Metal,'') Metal from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " group by billno "
                    If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                        SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                    Else
                        SSQL = SSQL & " having isnull(SUM(Amount),0)<>0"
                    End If
                    SSQL = SSQL & ") "
                    SSQL = SSQL & " group by isnull(Metal,'') "
                    SSQL = SSQL & " union all"
                    SSQL = SSQL & " Select Null Sno,Null RepName,Null RepCode,'GRAND TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNos,"
                    SSQL = SSQL & " Null Rec_No,Null Dates,Null BillDaetes,sum(RecdAmt) RecdAmt,sum(IssAmt) IssAmt,cast(sum(Amount) as varchar(50)) Balance,Null No_Days,Null Bill_Days,"
                    SSQL = SSQL & " Null Remarks,Null DueDate,Null CrDays,Null BillNo,Null CusCode,999 Rno,'ZZZZZZZZZZZzzz' Metal from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " where ISNULL(Rno,0)<>1 and isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID)
                    SSQL = SSQL & " group by billno "
                    If Trim(CboAmt.Text) <> "" And Trim(TxtAmount.Text) <> "" Then
                        SSQL = SSQL & " having isnull(SUM(Amount),0) " & SqlCompareOperator(CboAmt.Text) & Val(TxtAmount.Text) & " "
                    Else
                        SSQL = SSQL & " having isnull(SUM(Amount),0)<>0"
                    End If
                    SSQL = SSQL & ") "

                    SSQL = SSQL & " order by isnull(Metal,''),rno"
                    If RadioName.Checked = True Then
                        SSQL = SSQL + ",CusName, No_Days desc"
                    Else
                        SSQL = SSQL & ", No_Days desc, CusName asc"
                    End If
                End If
            End If
        Else
            Dim StrHead As String
            StrHead = "No_Days"
            Dim i As Integer
            ' Yes buckets each customer by the customer's total balance, so the whole balance
            ' lands in one column. No buckets by No_Days and sums each row's Amount into its own
            ' age column. For example, a customer owing 5,000 at 20 days and 3,000 at 70 days
            ' shows 8,000 under one column with Yes, but 5,000 under 30 and 3,000 under 90 with
            ' No.
            If (MsgBox("Range Amount Wise [YES]  Days Wise [NO]", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Prakash") = MsgBoxResult.Yes) Then
                ' Without a GROUP BY on this outer statement's total row, the aggregate runs over
                ' the whole table. The Total row therefore lands in the single bucket matching the
                ' overall balance.
                StrHead = "isnull(sum(Amount),0)"
                i = 1
                With MsfRange
                    SSQL = "select Null Sno,CusName,CellNo,MSMENo,Null No_Days,sum(Amount) Amount,"
                    For i = 1 To .Rows.Count - 1
                        If i = 1 Then
                            SSQL = SSQL & "(case when " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(sum(Amount),0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        Else
                            ' Middle buckets run from the previous limit up to, but not including,
                            ' the current one. With limits 30, 60, 90 in MsfRange the columns are:
                            ' Under 30 (<30), Under 60 (30 to <60), Under 90 (60 to <90), then 90
                            ' and Above (>=90). Limits must be in ascending order or the buckets
                            ' overlap or come out empty.
                            SSQL = SSQL & "(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " and " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(sum(Amount),0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        End If
                    Next
                    ' After the For loop, i equals .Rows.Count, so .Item(i - 1, 0) is the last
                    ' limit row. This expression only makes sense when MsfRange has at least one
                    ' limit row under its header.
                    SSQL = SSQL & "(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " then isnull(sum(Amount),0) else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],0 Rno,CusCode "
                    SSQL = SSQL & " from SKOutStandinR" & Trim(Node_ID) & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0) " & " group by CusName,cuscode,CellNo,MSMENo "
                    SSQL = SSQL & " union all "
                    SSQL = SSQL & " select Null Sno,'Total' CusName,Null CellNo,Null MSMENo,Null No_Days,sum(Amount) Amount,"
                    For i = 1 To .Rows.Count - 1
                        If i = 1 Then
                            SSQL = SSQL & "(case when " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(sum(Amount),0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        Else
                            SSQL = SSQL & "(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " and " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(sum(Amount),0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        End If
                    Next
                    SSQL = SSQL & "(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " then isnull(sum(Amount),0) else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],1 Rno,Null cuscode "
                    SSQL = SSQL & " from SKOutStandinR" & Trim(Node_ID) & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  "

                    SSQL = SSQL & " order by rno,CusName "
                End With
            Else
                i = 1
                With MsfRange
                    SSQL = "select Null Sno,CusName,CellNo,MSMENo,Null No_Days,sum(Amount) Amount,"
                    For i = 1 To .Rows.Count - 1
                        If i = 1 Then
                            SSQL = SSQL & "sum(case when " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(Amount,0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        Else
                            SSQL = SSQL & "sum(case when " & StrHead & " between " & Val(.Item(i - 1, 0)) & " and " & Val(.Item(i, 0)) - 1 & " then isnull(Amount,0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        End If
                    Next
                    SSQL = SSQL & "sum(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " then isnull(Amount,0) else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],0 Rno,CusCode "
                    SSQL = SSQL & " from SKOutStandinR" & Trim(Node_ID) & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  group by CusName,cuscode,CellNo,MSMENo "
                    SSQL = SSQL & " union all "
                    SSQL = SSQL & " select Null Sno,'Total' CusName,Null CellNo,Null MSMENo,Null No_Days,sum(Amount) Amount,"
                    For i = 1 To .Rows.Count - 1
                        If i = 1 Then
                            SSQL = SSQL & "sum(case when " & StrHead & "<" & Val(.Item(i, 0)) & " then isnull(Amount,0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        Else
                            SSQL = SSQL & "sum(case when " & StrHead & " between " & Val(.Item(i - 1, 0)) & " and " & Val(.Item(i, 0)) - 1 & " then isnull(Amount,0) else 0 end) [Under " & Val(.Item(i, 0)) & "],"
                        End If
                    Next
                    SSQL = SSQL & "sum(case when " & StrHead & ">=" & Val(.Item(i - 1, 0)) & " then isnull(Amount,0) else 0 end) [" & Val(.Item(i - 1, 0)) & " and Above],1 Rno,Null cuscode "
                    SSQL = SSQL & " from SKOutStandinR" & Trim(Node_ID) & " where isnull(billno,'') in(select distinct isnull(BillNo,'') from SKOutStandinR" & Trim(Node_ID) & " group by billno having isnull(SUM(Amount),0)<>0)  "

                    SSQL = SSQL & " order by rno,CusName "
                End With

            End If
        End If


        Rs_OutStand = New SqlDataAdapter(SSQL, ConOutStand)
        DslOutStand = New DataSet
        Rs_OutStand.Fill(DslOutStand, "OutStandReport" & Node_ID)
        If ChkRange.Checked = False Then
            MsfDetail.Visible = False
            With Msf
                .Visible = True
                .DataSource = Nothing
                .DataSource = DslOutStand.Tables("OutStandReport" & Node_ID)
                If ChkRange.Checked = True Then

                    .Cols(3).Visible = False
                    .Cols(.Cols.Count - 1).Visible = False
                    .Cols(.Cols.Count - 2).Visible = False

                ElseIf ChkSummary.Checked = True Then
                    .Cols(0).Width = 50
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Cols(3).Width = 250
                    .Cols(4).Width = 90
                    .Cols(4).Width = 90
                    .Cols(5).Width = 90
                    .Cols(6).Visible = False
                    .Cols(7).Visible = False
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Width = 90
                    .Cols(11).Width = 90
                    .Cols(12).Width = 90
                    .Cols(13).Visible = False
                    .Cols(14).Visible = False
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Width = 50
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False
                    ' The days-filter query has no trailing Metal column; this guard covers both
                    ' shapes.
                    If .Cols.Count > 21 Then
                        .Cols(21).Visible = False
                    End If
                Else
                    .Cols(0).Width = 50
                    .Cols(1).Visible = False
                    .Cols(2).Visible = False
                    .Cols(3).Width = 250
                    .Cols(4).Width = 90
                    .Cols(5).Width = 90
                    .Cols(6).Width = 75
                    .Cols(7).Width = 80
                    .Cols(8).Width = 80
                    .Cols(9).Width = 80
                    .Cols(10).Width = 90
                    .Cols(11).Width = 90
                    .Cols(12).Width = 90
                    .Cols(13).Width = 50
                    .Cols(14).Width = 50
                    .Cols(15).Visible = False
                    .Cols(16).Visible = False
                    .Cols(17).Width = 50
                    .Cols(18).Visible = False
                    .Cols(19).Visible = False
                    .Cols(20).Visible = False
                    If .Cols.Count > 21 Then
                        .Cols(21).Visible = False
                    End If
                End If

                .Refresh()
                If ChkRange.Checked = False Then
                    ' Balance is cast to varchar in the SQL so the grouped text written below fits
                    ' its bound string column. It is right-aligned here because a text column
                    ' would not be by default.
                    .Cols(12).TextAlign = TextAlignEnum.RightCenter
                End If
                Dim i As Integer
                Dim irec As Integer
                Dim ino As Integer
                irec = 0
                ino = 0
                For i = 1 To .Rows.Count - 2
                    If ChkRange.Checked = False Then
                        ' Balance is read before it is rewritten. Val stops at the first comma, so
                        ' reading an already formatted cell would give a wrong number.
                        If Val(Msf.Item(i, "Balance") & "") <> 0 Then
                            ' The custom format uses culture group sizes, not the digit pattern
                            ' written here: any comma between digit placeholders switches grouping
                            ' on. Under a culture with 3-digit groups, 1234567.5 becomes
                            ' "1,234,567.5". The "###.##" tail drops trailing zeros and a leading
                            ' zero, so 0.5 becomes ".5". Zero balances skip this and keep their
                            ' raw text.
                            .Item(i, "Balance") = Format(Val(Msf.Item(i, "Balance") & ""), "##,##,##,##,##,##,###.##")
                        End If
                    End If
                    If Val(.Item(i, "Rno") & "") = 0 Then
                        ' Customer subtotal rows carry Rno 0 but must not take a serial number or
                        ' raise the count.
                        If InStr(Trim(.Item(i, "CusName") & ""), "[TOTAL]") > 0 Then
                            GoTo NxtStk
                        End If
                        irec = irec + 1

                        ino = ino + 1
                        .Item(i, 0) = ino
                    Else
                        ino = 0
                    End If
NxtStk:

                Next
                If ChkRange.Checked = False Then
                    ' The loop stops one row short, so the grand total's balance is formatted here
                    ' before its first cell is overwritten with the record count.
                    If Val(Msf.Item(Msf.Rows.Count - 1, "Balance") & "") <> 0 Then
                        .Item(.Rows.Count - 1, "Balance") = Format(Val(Msf.Item(.Rows.Count - 1, "Balance") & ""), "##,##,##,##,##,##,###.##")
                    End If
                End If
                .Item(.Rows.Count - 1, 0) = irec

                Dim Style As CellStyle
                Dim Style6 As CellStyle
                Dim Style0 As CellStyle
                Dim Style2 As CellStyle
                Dim Style5 As CellStyle
                Dim Style3 As CellStyle
                Dim Style1 As CellStyle
                Dim Style4 As CellStyle

                Style1 = Nothing
                Style1 = .Styles.Add("Yellow")
                Style1.BackColor = Color.Yellow

                Style6 = Nothing
                Style6 = .Styles.Add("Cyan")
                Style6.BackColor = Color.Cyan

                Style0 = Nothing
                Style0 = .Styles.Add("White")
                Style0.BackColor = Color.White

                Style = Nothing
                Style = .Styles.Add("Blue")
                Style.BackColor = Color.MediumPurple

                Style2 = Nothing
                Style2 = .Styles.Add("Green")
                Style2.BackColor = Color.LightGreen

                Style5 = Nothing
                Style5 = .Styles.Add("Rose")
                Style5.BackColor = Color.DeepPink

                Style4 = Nothing
                Style4 = .Styles.Add("Gray")
                Style4.BackColor = Color.LightGray

                Style3 = Nothing
                Style3 = .Styles.Add("Orange")
                Style3.BackColor = Color.Orange
                Dim Style7 As CellStyle
                Style7 = Nothing
                Style7 = .Styles.Add("Red")
                Style7.BackColor = Color.LightPink

                For i = 0 To .Rows.Count - 1
                    If i = 0 Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style1)
                        Next
                        GoTo NxtStep2
                    End If
                    ' Metal headings (-1) are green, metal totals (1) cyan, customer subtotals
                    ' yellow, and the grand total (999) white. Ordinary data rows keep the grid
                    ' default.
                    If Val(.Item(i, "Rno")) = -1 Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style2)
                        Next
                    ElseIf Val(.Item(i, "Rno")) = 1 Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style6)
                        Next
                    ElseIf Val(.Item(i, "Rno")) = 0 Then
                        If InStr(Trim(.Item(i, "CusName") & ""), "[TOTAL]") > 0 Then
                            For j = 0 To .Cols.Count - 1
                                .SetCellStyle(i, j, Style1)
                            Next
                        End If
                    Else
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style0)
                        Next
                    End If
NxtStep2:
                Next
            End With
        Else
            Msf.Visible = False
            With MsfDetail
                .Visible = True
                .DataSource = Nothing
                .DataSource = DslOutStand.Tables("OutStandReport" & Node_ID)
                If ChkRange.Checked = True Then
                    ' The range select ends with Rno and CusCode, which are the last two columns
                    ' hidden here.
                    .Cols(4).Visible = False
                    .Cols(.Cols.Count - 1).Visible = False
                    .Cols(.Cols.Count - 2).Visible = False
                Else
                    .Cols(0).Width = 50
                    .Cols(1).Width = 400
                    .Cols(2).Width = 125
                    .Cols(3).Width = 50
                    .Cols(4).Width = 100
                    .Cols(5).Width = 235
                    .Cols(6).Visible = False
                    .Cols(7).Visible = False
                    .Cols(8).Visible = False
                    .Cols(9).Visible = False
                    .Cols(10).Visible = False
                End If

                .Refresh()
                ' Numbers every row between the header and the final Total row, which the ordering
                ' by Rno puts last.
                For i = 1 To .Rows.Count - 2
                    .Item(i, 0) = i
                Next

                Dim Style As CellStyle
                Dim Style6 As CellStyle
                Dim Style0 As CellStyle
                Dim Style2 As CellStyle
                Dim Style5 As CellStyle
                Dim Style3 As CellStyle
                Dim Style1 As CellStyle
                Dim Style4 As CellStyle

                Style1 = Nothing
                Style1 = .Styles.Add("Yellow")
                Style1.BackColor = Color.Yellow

                Style6 = Nothing
                Style6 = .Styles.Add("Cyan")
                Style6.BackColor = Color.Cyan

                Style0 = Nothing
                Style0 = .Styles.Add("White")
                Style0.BackColor = Color.White

                Style = Nothing
                Style = .Styles.Add("Blue")
                Style.BackColor = Color.MediumPurple

                Style2 = Nothing
                Style2 = .Styles.Add("Green")
                Style2.BackColor = Color.LightGreen

                Style5 = Nothing
                Style5 = .Styles.Add("Rose")
                Style5.BackColor = Color.DeepPink

                Style4 = Nothing
                Style4 = .Styles.Add("Gray")
                Style4.BackColor = Color.LightGray

                Style3 = Nothing
                Style3 = .Styles.Add("Orange")
                Style3.BackColor = Color.Orange
                Dim Style7 As CellStyle
                Style7 = Nothing
                Style7 = .Styles.Add("Red")
                Style7.BackColor = Color.LightPink

                For i = 0 To .Rows.Count - 1
                    If i = 0 Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style1)
                        Next
                        GoTo NxtStep3
                    End If
                    If Val(.Item(i, "Rno")) = 0 Then
                        GoTo NxtStep3
                    End If
                    If Val(.Item(i, "Rno")) = 1 Then
                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style6)
                        Next
                    Else

                        For j = 0 To .Cols.Count - 1
                            .SetCellStyle(i, j, Style0)
                        Next
                    End If

NxtStep3:
                Next

            End With
        End If
    End Sub

    ''' <summary>
    ''' Callers splice the result straight into SQL text, so only these T-SQL comparison tokens
    ''' pass; "!&lt;" and "!&gt;" are T-SQL's not-less-than and not-greater-than. Anything else,
    ''' including blank text, throws ArgumentException.
    ''' </summary>
    Private Shared Function SqlCompareOperator(ByVal Text As String) As String
        Dim Op As String = Trim(Text)
        Select Case Op
            Case "=", "<>", "!=", "<", ">", "<=", ">=", "!<", "!>"
                Return Op
        End Select
        Throw New ArgumentException("Invalid comparison operator: " & Op)
    End Function


End Class
