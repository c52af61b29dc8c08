' Builds a salesman-wise gross-profit and commission report for the form's date range and filters,
' and shows it in the MSF grid. SalManRep first copies matching Sales rows into a temporary table
' named with the node id, turning returns into negative issues and filling missing cost. It then
' builds a second node-specific table with one set of rows per primary salesman, one per secondary
' salesman and a TOTAL row. Shared lines are halved and commission is computed before a final
' query is read into the grid. The work tables go through ConSet.TranCon and are read back through
' AdoCon, so the step order matters: later statements expect the tables built by earlier ones.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    Private Sub SalManRep()
        Dim AdoCon As New SqlConnection
        AdoCon.ConnectionString = ConSet.TranStr

        Dim DaSalMan As SqlDataAdapter
        Dim DsSalMan As DataSet

        Dim Strsql As String = ""
        StrPrintHead = ""

        ' The temp table name ends in ConSet.Node_ID, so each node works on its own copy; it is
        ' cleared under the same name before the select into below creates it.
        ConSet.SkClear("SKSALESGPTMP" & ConSet.Node_ID, ConSet.TranCon)
        ' The base copy keeps rows in the chosen date range that are not marked deleted (De='Y')
        ' and whose BillType is not OI or BI; the dates are written as day, abbreviated month name
        ' and year.
        Strsql = "select * into SKSalesGPTMP" & Trim(ConSet.Node_ID) & " from Sales D where Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  "
        Strsql = Strsql & " and isnull(BillType,'') not in('OI','BI') "
        Dim I As Integer, allstr As String, AllStr1 As String = ""

        ' Item 0 of each checked list acts as an "all" choice: when nothing is checked or item 0
        ' is checked, no branch filter is added.
        If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked Then
        Else
            AllStr1 = ""
            With LstBranch
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        AllStr1 = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Not Trim(AllStr1) = "" Then AllStr1 = AllStr1 + ","
                        ' The code is the text after the backtick read with Val, so "Main`12"
                        ' gives 12; text without a backtick gives InStr 0, Mid starts at 1, and
                        ' Val("Main") adds 0 to the list.
                        AllStr1 = AllStr1 & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(AllStr1) <> "" Then Strsql = Strsql & " and D.Branch in(" & AllStr1 & ") "
            End With
        End If

        ' RadioHome keeps only rows with no TagId, RadioWOHome only rows that have one; with
        ' neither checked, both kinds stay.
        If RadioHome.Checked Then
            Strsql = Strsql & " and isnull(D.TagId,'')='' "
        ElseIf RadioWOHome.Checked Then
            Strsql = Strsql & " and isnull(D.TagId,'')<>'' "
        End If

        If cbosubProductv.CheckedItems.Count = 0 Or cbosubProductv.Items(0).Checked Then
        Else
            allstr = ""
            With cbosubProductv
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        allstr = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Not Trim(allstr) = "" Then allstr = allstr + ","
                        allstr = allstr & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
                ' Same backtick parsing as the branch list, applied to sub-product codes in
                ' SubCode.
                If Not Trim(allstr) = "" Then Strsql = Strsql & " and D.SubCode in(" & allstr & ") "
            End With
        End If

        If CmbParty1.CheckedItems.Count = 0 Or CmbParty1.Items(0).Checked Then
        Else
            allstr = ""
            With CmbParty1
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        allstr = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Not Trim(allstr) = "" Then allstr = allstr + ","
                        allstr = allstr & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
                ' Customer codes filter on TCusCode, the customer on the sale line.
                If Not Trim(allstr) = "" Then Strsql = Strsql & " and D.TCusCode in(" & allstr & ") "
            End With
        End If

        If CmbParty.CheckedItems.Count = 0 Or CmbParty.Items(0).Checked Then

        Else
            allstr = ""
            With CmbParty
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        allstr = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Not Trim(allstr) = "" Then allstr = allstr + ","
                        allstr = allstr & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Not Trim(allstr) = "" Then
                    ' A vendor choice filters indirectly: it keeps sub-products linked to the
                    ' chosen CusCode values in VendorProduct in the main database, skipping links
                    ' marked inactive or deleted.
                    Strsql = Strsql & " and D.SubCode in(select SubCode from " & ConSet.MainDb & ".Dbo.VendorProduct where CusCode in(" & allstr & ") and isnull(active,'')<>'N' and isnull(de,'')<>'Y' ) "
                End If
            End With
        End If

        ConSet.SkCreate(Strsql, ConSet.TranCon)
        ' Returns (RecIss='R') become issues with Rate, RateId, Amount, Total and PC negated while
        ' Pieces stay positive, so a returned line with Total 300 adds -300 to every sum below and
        ' its cost PC*Pieces comes out negative too.
        ConSet.SkCreate("update SKSalesGPTMP" & Trim(ConSet.Node_ID) & " set RecIss='I',Rate=Rate*-1,RateId=RateId*-1,Amount=Amount*-1,Total=Total*-1,PC=Pc*-1 where isnull(RecIss,'')='R' ", ConSet.TranCon)

        ' For this fixed list of company codes a zero or missing cost PC is filled from Total;
        ' every other company fills it from Rate. Because this runs after the return step, filled
        ' values on returns are already negative.
        If UCase(Trim(ConSet.compcode)) = "SRR69" Or UCase(Trim(ConSet.compcode)) = "SRR70" Or UCase(Trim(ConSet.compcode)) = "SRR87" Or _
            UCase(Trim(ConSet.compcode)) = "SRR88" Or UCase(Trim(ConSet.compcode)) = "SRRAX" Or UCase(Trim(ConSet.compcode)) = "SRRAY" Or UCase(Trim(ConSet.compcode)) = "SRR11" Or UCase(Trim(ConSet.compcode)) = "SRRAZ" Or UCase(Trim(ConSet.compcode)) = "SRRA1" _
            Or UCase(Trim(ConSet.compcode)) = "SRR84" Or UCase(Trim(ConSet.compcode)) = "SRRAL" Or UCase(Trim(ConSet.compcode)) = "SRRAM" Or UCase(Trim(ConSet.compcode)) = "SRR85" Or UCase(Trim(ConSet.compcode)) = "DDDDD" Or UCase(Trim(ConSet.compcode)) = "EEEEE" Or UCase(Trim(ConSet.compcode)) = "SRILJ" Or UCase(Trim(ConSet.compcode)) = "BBBBB" Then
            ConSet.SkCreate("update SKSalesGPTMP" & Trim(ConSet.Node_ID) & " set pc=Total where isnull(pc,0)= 0 ", ConSet.TranCon)
        Else
            ConSet.SkCreate("update SKSalesGPTMP" & Trim(ConSet.Node_ID) & " set pc=Rate where isnull(pc,0)= 0 ", ConSet.TranCon)
        End If

        ' The report table is cleared here because the select into below creates it.
        ConSet.SkClear("SKSalesGP" & Trim(ConSet.Node_ID), ConSet.TranCon)

        If ChkBillWise.Checked = True Then

            ' Bill-wise mode, first part: one row per bill and sub-product under the primary
            ' salesman, with CusName and CommPer looked up in Operator. PC is cost as
            ' PC*(Pieces+FreePieces), Rate is the summed Total and GPAmt is their difference; for
            ' example Total 1200 with PC 50 on 18 pieces plus 2 free gives cost 1000 and GPAmt
            ' 200. GP% is left 0 here and computed in the final query.
            Strsql = "select isnull(SalesMan1,0) SalesMan1,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,Null BillType,(Select Top 1 OperName from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=D.SalesMan) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,Null ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) GPAmt,0 [GP%],Null SubCode,SalesMan,(Select Top 1 CommPer from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=D.SalesMan) CommPer,cast(0.00 as decimal(15,2)) CommTotal into SKSalesGP" & Trim(ConSet.Node_ID) & " from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "

            If Val(TxtSearchBillNo.Text) > 0 Then
                ' A bill number greater than zero narrows every part to that one RecIssNo, since
                ' between X and X matches X only.
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

            Strsql = Strsql & " group by D.subcode,salesman,isnull(SalesMan1,0),rdate,recissno,d.refno,d.yearcontrol,d.billno  "

            Strsql = Strsql & " union all "

            ' Second part repeats the rows for the secondary salesman, only where SalesMan1 is
            ' nonzero, and puts SalesMan1 in the SalesMan column so the same bill is listed under
            ' both people.
            Strsql = Strsql & " select isnull(SalesMan1,0) SalesMan1,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,Null BillType,(Select Top 1 OperName from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=isnull(D.SalesMan1,0)) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,Null ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) GPAmt,0 [GP%],Null SubCode,isnull(D.SalesMan1,0) SalesMan,(Select Top 1 CommPer from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=isnull(D.SalesMan1,0)) CommPer,cast(0.00 as decimal(15,2)) CommTotal from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0 and isnull(D.SalesMan1,0)<>0 and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "

            If Val(TxtSearchBillNo.Text) > 0 Then
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

            Strsql = Strsql & " group by D.subcode,isnull(SalesMan1,0),rdate,recissno,d.refno,d.yearcontrol,d.billno  "

            Strsql = Strsql & " union all "

            ' The TOTAL row carries Sno1=1 and SalesMan1=0, so the halving step below does not
            ' touch it and it keeps the full sums.
            Strsql = Strsql & "select 0 SalesMan1,1 Sno1,Null refno,Null yearcontrol,Null BillNo1,Null Rdate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_DATE,Null BillNO,Null INV_DATE,Null ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0)))  GPAmt,0 [GP%],Null SubCode,Null SalesMan,Null CommPer,cast(0.00 as decimal(15,2)) CommTotal from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "

            If Val(TxtSearchBillNo.Text) > 0 Then
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

        Else

            ' Item mode keeps BillType, SubProName and SubCode per row and computes GP% as GPAmt
            ' over cost times 100, to three decimals; cost 1000 and GPAmt 200 give 20.000. When
            ' cost sums to 0 the divisor becomes 1, so GP% is GPAmt times 100.
            Strsql = "select isnull(SalesMan1,0) SalesMan1,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,BillType,(Select Top 1 OperName from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=D.SalesMan) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,SubProName ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))/(case when (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))= 0 then 1 else (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0)))) end) *100 as Decimal(15,3)) [GP%],D.SubCode,SalesMan,(Select Top 1 CommPer from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=D.SalesMan) CommPer,cast(0.00 as decimal(15,2)) CommTotal  into SKSalesGP" & Trim(ConSet.Node_ID) & " from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "

            If Val(TxtSearchBillNo.Text) > 0 Then
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

            Strsql = Strsql & " group by billtype,SalesMan,isnull(SalesMan1,0),rdate,recissno,SubProName,d.subcode,d.refno,d.yearcontrol,d.billno  "

            Strsql = Strsql & " union all "

            ' Secondary-salesman copy of the item rows, built the same way as in bill-wise mode.
            Strsql = Strsql & " select isnull(SalesMan1,0) SalesMan1,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,BillType,(Select Top 1 OperName from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=isnull(D.SalesMan1,0)) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,SubProName ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))/(case when (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))= 0 then 1 else (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0)))) end) *100 as Decimal(15,3)) [GP%],D.SubCode,isnull(D.SalesMan1,0) SalesMan,(Select Top 1 CommPer from " & ConSet.MainDb & ".Dbo.Operator where Oper_Code=isnull(D.SalesMan1,0)) CommPer,cast(0.00 as decimal(15,2)) CommTotal  from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0 and isnull(SalesMan1,0)<>0 and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "

            If Val(TxtSearchBillNo.Text) > 0 Then
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

            Strsql = Strsql & " group by billtype,isnull(SalesMan1,0),rdate,recissno,SubProName,d.subcode,d.refno,d.yearcontrol,d.billno  "

            Strsql = Strsql & " union all "

            Strsql = Strsql & " select 0 SalesMan1,1 Sno1,Null refno,Null yearcontrol,Null BillNo1,Null Rdate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_DATE,Null BillNO,Null INV_DATE,Null ItemName,sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))/(case when (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0))))= 0 then 1 else (sum(D.PC*(isnull(D.Pieces,0)+isnull(D.FreePieces,0)))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Null SalesMan,Null CommPer,Null CommTotal  from SKSalesGPTMP" & Trim(ConSet.Node_ID) & "  D inner join " & ConSet.MainDb & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "

            If Val(TxtSearchBillNo.Text) > 0 Then
                Strsql = Strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If

        End If

        ' This single statement runs the whole union and creates the report table.
        ConSet.SkCreate(Strsql, ConSet.TranCon)

        ' Rows with a secondary salesman appear twice, once per salesman, so Pc, Rate and GPAmt
        ' are halved on both copies: a shared bill with Total 1200 shows 600 under each person and
        ' still adds up to 1200. MRP and the stored GP% are not changed here.
        If ConSet.SkCreate("UpDate SKSalesGP" & Trim(ConSet.Node_ID) & " set Pc=isnull(Pc,0)/2,Rate=isnull(Rate,0)/2,GPAmt=isnull(GPAmt,0)/2 where isnull(SalesMan1,0)<>0 ", ConSet.TranCon) = False Then

            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Devan")
            Exit Sub

        End If

        ' Commission runs after halving, so each salesman earns on his half: GPAmt 500 at CommPer
        ' 2 gives 10.00. A failure here or in the halving step shows a message and leaves the grid
        ' unchanged.
        If ConSet.SkCreate("UpDate SKSalesGP" & Trim(ConSet.Node_ID) & " set CommTotal=round((isnull(GpAmt,0)*isnull(CommPer,0))*0.01,2) ", ConSet.TranCon) = False Then

            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Devan")
            Exit Sub

        End If

        If ChkBillWise.Checked = True Then

            ' Bill-wise output groups the per-sub-product rows back into one row per bill and
            ' salesman. The stored TOTAL row is left out by isnull(Sno1,0)=0 and a new total is
            ' summed in the union instead.
            Strsql = "Select RefNo,YearControl,BillNo1,RDate,RecIssNo,0 Discount,0 Sno,Null BillType,CusName,R_Date,BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,2))  Pc,CAST(sum(Rate) as Decimal(15,2))  Rate,0 MRP,CAST(sum(GPAmt) as Decimal(15,2))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1,SalesMan,CommPer,cast(round(isnull(sum(CommTotal),0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0 group by Sno1,cusname,R_Date,BillNo1,RecIssNo,RefNo,YearControl,billno,RDate,SalesMan,CommPer  "
            ' GP% here is (largest Discount + sum of Rate minus PC) over summed PC times 100;
            ' every stored Discount is 0, so Rate 1200 and PC 1000 give 20.000.
            Strsql = Strsql & " union all Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,2))  Pc,CAST(sum(Rate) as Decimal(15,2))  Rate,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,2))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,1 Sno1,Null SalesMan,Null CommPer,Cast(round(isnull(sum(CommTotal),0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0 "
            ' Sorting on Sno1 first puts the total row, with Sno1=1, last.
            Strsql = Strsql & " order by Sno1,Sno,Rdate,RecIssNo,CusName,SalesMan "

        Else

            ' The summary question is asked only in item mode; Yes gives one row per salesman, No
            ' gives every stored item row.
            If MsgBox("Summary Report", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Devan") = MsgBoxResult.Yes Then

                ' Commission is rounded to whole units per row and again on the total's sum, not
                ' summed from rounded rows: two rows of 10.40 show 10 each and a total of 21.
                Strsql = "Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,2))  Pc,CAST(sum(Rate) as Decimal(15,2))  Rate,0 MRP,CAST(sum(GPAmt) as Decimal(15,2)) GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1,SalesMan,CommPer,cast(round(isnull(sum(CommTotal),0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0 group by Sno1,cusname,SalesMan,CommPer"
                Strsql = Strsql & " union all Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,2))  Pc,CAST(sum(Rate) as Decimal(15,2))  Rate,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,2))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,1 Sno1,Null SalesMan,Null CommPer,Cast(round(isnull(sum(CommTotal),0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0 "
                Strsql = Strsql & " order by Sno1,Sno,Rdate,RecIssNo,CusName,SalesMan "

            Else

                ' Detail rows are read as stored, so their GP% is the item-level figure from the
                ' report table rather than one recomputed here.
                Strsql = "Select RefNo,YearControl,BillNo1,RDate,RecIssNo,0 Discount,0 Sno,BillType,CusName,R_Date,BillNo,Null Inv_Date,ItemName,CAST(Pc as Decimal(15,2))  Pc,CAST(Rate as Decimal(15,2))  Rate,0 MRP,CAST(GPAMT as Decimal(15,2))  GPAmt,[GP%],SubCode,Sno1,SalesMan,CommPer,cast(round(isnull(CommTotal,0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0   "
                Strsql = Strsql & " union all Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,2))  Pc,CAST(sum(Rate) as Decimal(15,2))  Rate,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,2))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,1 Sno1,Null SalesMan,Null CommPer,Cast(round(isnull(sum(CommTotal),0),0) as decimal(15,2)) CommTotal from SKSalesGP" & Trim(ConSet.Node_ID) & " where isnull(Sno1,0)=0 "
                Strsql = Strsql & " order by Sno1,Sno,Rdate,RecIssNo,CusName,SalesMan "

            End If

        End If

        ' This reads the report table through AdoCon, which is set to TranStr. The tables
        ' themselves were built through ConSet.TranCon, so both must reach the same database.
        DaSalMan = New SqlDataAdapter(Strsql, AdoCon)
        DsSalMan = New DataSet
        ' The table name in the DataSet matches the one the grid reads from next.
        DaSalMan.Fill(DsSalMan, "SKSALEGP" & ConSet.Node_ID)

        ' Only MSF shows this report; the other salesman grid is hidden.
        MsfSalesMan.Visible = False
        With MSF
            ' DataSource is cleared first so the grid rebinds to the new table's columns.
            .DataSource = Nothing
            .DataSource = DsSalMan.Tables("SKSALEGP" & ConSet.Node_ID)
            .Refresh()
            ' Column indexes follow the column order of the final select, so adding or moving a
            ' column in those queries shifts which column each setting below affects; columns past
            ' 20 keep their defaults.
            .Cols(0).Visible = False
            .Cols(1).Visible = False
            .Cols(2).Visible = False
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Width = 250
            .Cols(9).Width = 80
            .Cols(10).Width = 75
            .Cols(11).Visible = False
            .Cols(12).Width = 250
            .Cols(13).Width = 70
            .Cols(14).Width = 70
            .Cols(15).Visible = False
            .Cols(16).Width = 60
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False

            Dim b1p As CellStyle = Nothing
            Dim b2p As CellStyle = Nothing
            Dim b2g As CellStyle = Nothing
            Dim b3p As CellStyle = Nothing
            Dim b3g As CellStyle = Nothing
            Dim b5r As CellStyle = Nothing
            Dim b4g As CellStyle = Nothing
            Dim b6r As CellStyle = Nothing

            b2g = Nothing
            b2g = .Styles.Add("Yellow")
            b2g.BackColor = Color.Yellow

            b2p = Nothing : b2p = .Styles.Add("Cyan")
            b2p.BackColor = Color.Cyan

            ' b2g is pointed at the White style here, replacing the Yellow one, so ordinary rows
            ' end up white.
            b2g = Nothing : b2g = .Styles.Add("White")
            b2g.BackColor = Color.White

            b1p = Nothing : b1p = .Styles.Add("Blue")
            b1p.BackColor = Color.MediumPurple

            b3g = Nothing : b3g = .Styles.Add("Green")
            b3g.BackColor = Color.LightGreen

            b4g = Nothing : b4g = .Styles.Add("Rose")
            b4g.BackColor = Color.DeepPink

            b3p = Nothing : b3p = .Styles.Add("Gray")
            b3p.BackColor = Color.LightGray

            b5r = Nothing : b5r = .Styles.Add("Orange")
            b5r.BackColor = Color.Orange

            b6r = Nothing : b6r = .Styles.Add("Red")
            b6r.BackColor = Color.LightPink

            Dim RIcc As Integer = 0
            ' The loop starts at 1, skipping the fixed header row, and reads Sno1 by column name,
            ' so the TOTAL row (Sno1=1) is found wherever that column sits and is painted cyan.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno1")) = 1 Then
                    For RIcc = 0 To .Cols.Count - 1
                        .SetCellStyle(I, RIcc, b2p)
                    Next
                Else
                    For RIcc = 0 To .Cols.Count - 1
                        .SetCellStyle(I, RIcc, b2g)
                    Next
                End If
            Next

            ' Auto-sizing runs last, so columns are resized to their content after the widths set
            ' above.
            .AutoSizeCols()
        End With

    End Sub

End Class
