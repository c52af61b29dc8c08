' Builds and shows a gross-profit report on sales for a date range when the view button is
' clicked. Filtered Sales rows are copied into a work table named with Node_ID, where returns and
' missing costs are adjusted. A second Node_ID table is then built from it, holding item or bill
' rows plus a trailing TOTAL row. A final select, shaped by the bill-wise, vendor and summary
' choices, is bound to the MSF grid. Each statement reads the table the one before it built, so
' the order of steps cannot change; the code also reads TranStr, TranCon, MAINDB, compcode and
' Node_ID, and sets SumReport.
Imports System.Data.SqlClient
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' This connection is used only for the final data adapter fill. The work-table statements
        ' go through SKCREATE on TranCon instead.
        Dim ConAdo As New SqlConnection(TranStr)
        ConAdo.Open()
        Dim Da As SqlDataAdapter
        Dim Ds As DataSet
        Dim Str As String = ""
        ' StrPrintHead is reset on each view, but nothing in this handler refills it.
        StrPrintHead = ""
        Dim I As Integer
        ' This runs before the SELECT INTO built below, and SQL Server fails a SELECT INTO whose
        ' target table already exists.
        SKCLEAR("SKSALESGPTMP" & Node_ID, TranCon)
        ' For these two company codes only, the cost column Pc in the Sales table itself is
        ' overwritten from TagedPC.WholeSale3. This happens for tagged rows in the range, and only
        ' where that value is non-zero. It must run before the copy so the work table picks up the
        ' new cost.
        If UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC7" Then
            Str = "UpDate Sales Set Pc=B.WholeSale3 from Sales A,TagedPC B where A.TagId=B.TagID and A.Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(A.De,'')<>'Y' and isnull(B.De,'')<>'Y'  and isnull(B.WholeSale3,0)<>0 "
            SKCREATE(Str, TranCon)
        End If
        ' SELECT INTO creates the work table with the same columns as Sales. The filters below are
        ' appended to this statement before it runs. Rows marked deleted (De = 'Y') are left out.
        Str = "select * into SKSalesGPTMP" & Trim(Node_ID) & " from Sales D where Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(De,'')<>'Y'  "
        ' Bills of type OI or BI are never part of the report.
        Str = Str & " and isnull(BillType,'') not in('OI','BI') "
        Dim Branch As String = ""
        '********** Branch
        If LstBranch.CheckedItems.Count = 0 Or LstBranch.Items(0).Checked = True Then
        Else
            Branch = ""
            With LstBranch
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        Branch = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Trim(Branch) <> "" Then Branch = Branch & ","
                        ' The numeric code is the text after the first backtick, so an item
                        ' reading "Main`12" gives 12. With no backtick, InStr returns 0 and the
                        ' whole text goes to Val. That gives 0 if the text starts with a
                        ' non-digit.
                        Branch = Branch & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
            End With
            ' The codes are joined as a plain comma list, for example "3,12", so they sit directly
            ' inside SQL IN().
            If Trim(Branch) <> "" Then Str = Str & " and D.Branch in(" & Branch & ") "
        End If
        '********** Branch
        If RadioHome.Checked = True Then
            Str = Str & " and isnull(D.TagId,'')='' "
        ElseIf RadioWOHome.Checked = True Then
            Str = Str & " and isnull(D.TagId,'')<>'' "
        End If
        ' The sub-product list follows the same rules as the branch list: item 0 or no ticks means
        ' no filter, and codes come from the text after the backtick.
        If cbosubProductv.CheckedItems.Count = 0 Or cbosubProductv.Items(0).Checked = True Then
        Else
            Dim Subproduct1 As String = ""
            With cbosubProductv
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        Subproduct1 = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Trim(Subproduct1) <> "" Then Subproduct1 = Subproduct1 & ","
                        Subproduct1 = Subproduct1 & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
            End With
            If Trim(Subproduct1) <> "" Then Str = Str & " and D.SubCode in(" & Subproduct1 & ") "
        End If


        ' The tagged or non-tagged choice is checked against the Taged flag in the main database's
        ' SubProduct table, not on the sale row.
        If RadioTaged.Checked = True Then
            Str = Str & " and D.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct Where isnull(Taged,'')='Y') "
        ElseIf RadioNonTaged.Checked = True Then
            Str = Str & " and D.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct Where isnull(Taged,'')<>'Y') "
        End If
        ' CmbParty1 filters on the bill's own customer code, TCusCode.
        If CmbParty1.CheckedItems.Count = 0 Or CmbParty1.Items(0).Checked = True Then
        Else
            Dim CusCode1 As String = ""
            With CmbParty1
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        CusCode1 = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Trim(CusCode1) <> "" Then CusCode1 = CusCode1 & ","
                        CusCode1 = CusCode1 & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
            End With
            If Trim(CusCode1) <> "" Then Str = Str & " and D.TCusCode in(" & CusCode1 & ") "
        End If


        ' CmbParty picks vendors, not customers. A sale is kept when its sub-product is linked to
        ' a selected vendor in VendorProduct, and that link must be active and not deleted.
        If CmbParty.CheckedItems.Count = 0 Or CmbParty.Items(0).Checked = True Then
        Else
            Dim CusCode As String = ""

            With CmbParty
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Then
                        CusCode = ""
                        Exit For
                    End If
                    If .Items(I).Checked = True Then
                        If Trim(CusCode) <> "" Then CusCode = CusCode & ","
                        CusCode = CusCode & Val(Trim(Mid(Trim(.Items(I).Text), InStr(Trim(.Items(I).Text), "`") + 1)))
                    End If
                Next
            End With
            If Trim(CusCode) <> "" Then
                Str = Str & " and D.SubCode in(select SubCode from " & MAINDB & ".Dbo.VendorProduct where CusCode in(" & CusCode & ") and isnull(active,'')<>'N' and isnull(de,'')<>'Y' ) "
            End If
        End If

        ' The filtered copy now exists, and every later statement reads from it.
        SKCREATE(Str, TranCon)
        ' Receipt rows (RecIss = 'R') are turned into issues with every money column negated.
        ' Returns then subtract in the SUMs below, and the later queries that keep only RecIss =
        ' 'I' still include them.
        SKCREATE("update SKSalesGPTMP" & Trim(Node_ID) & " set RecIss='I',Rate=Rate*-1,RateId=RateId*-1,Amount=Amount*-1,Total=Total*-1,PC=Pc*-1 where isnull(RecIss,'')='R' ", TranCon)
        ' A row with no cost gets its cost set equal to its Total. Its profit therefore comes out
        ' as zero, instead of the whole sale counting as profit.
        SKCREATE("update SKSalesGPTMP" & Trim(Node_ID) & " set pc=Total where isnull(pc,0)= 0 ", TranCon)
        ' Flag the bills that have a savings collection
        SKCREATE("Alter Table SKSalesGPTMP" & Trim(Node_ID) & " Add Savings varchar(1) ", TranCon)
        ' A bill is flagged when a Collection row with Flag 'CH' matches it on RefNo, RDate,
        ' BillNo and YearControl. The detailed view later reads this flag back as Sav.
        SKCREATE("update SKSalesGPTMP" & Trim(Node_ID) & " set Savings='Y' from SKSalesGPTMP" & Trim(Node_ID) & " A,Collection B where A.RefNo=B.REfNo and A.RDate=B.RDate and A.BillNo=B.BillNo and A.YearControl=B.YearControl and B.Flag='CH' and isnull(B.De,'')<>'Y' ", TranCon)
        ' The aggregate table is cleared before the SELECT INTO below, which creates it again.
        SKCLEAR("SKSalesGP" & Trim(Node_ID), TranCon)
        ' Bill-wise mode fills the aggregate table with one row per bill, customer and
        ' sub-product. It leaves GPAmt and GP% at 0, because the final select at the summary stage
        ' works them out from the summed values.
        If ChkBillWise.Checked = True Then
            ' With ChkVendor, CusName shows the customer name of the first active vendor linked to
            ' the sub-product, not the bill's own customer.
            If ChkVendor.Checked = True Then
                Str = "select 0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,Null BillType,(Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=(select Top 1 CusCode from  " & MAINDB & ".Dbo.VendorProduct where isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=D.SubCode)) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,Null ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,0 GPAmt,0 [GP%],Null SubCode into SKSalesGP" & Trim(Node_ID) & " from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "
            Else
                Str = "select 0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,Null BillType,(Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=D.TCusCode) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,Null ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,0 GPAmt,0 [GP%],Null SubCode into SKSalesGP" & Trim(Node_ID) & " from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "
            End If
            ' A positive number limits the report to that one bill, since the low and high ends
            ' are the same. Blank or non-numeric text gives 0 and adds no filter.
            If Val(TxtSearchBillNo.Text) > 0 Then
                Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If
            ' Grouping includes subcode and tcuscode, so a bill can give several rows here. The
            ' bill-wise final select merges them again by bill.
            Str = Str & " group by D.subcode,tcuscode,rdate,recissno,d.refno,d.yearcontrol,d.billno  "

            ' The second part of the UNION ALL is a single ungrouped TOTAL row over the same rows.
            ' Sno1 is 1 for this row and 0 for detail rows, so ordering by Sno1 puts it last and
            ' the grid can colour it.
            Str = Str & " union all "
            Str = Str & "select 1 Sno1,Null refno,Null yearcontrol,Null BillNo1,Null Rdate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_DATE,Null BillNO,Null INV_DATE,Null ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,0 GPAmt,0 [GP%],Null SubCode from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' and isnull(D.De,'')<>'Y'  "
            ' The bill filter must be repeated here so the TOTAL row covers the same rows as the
            ' detail rows.
            If Val(TxtSearchBillNo.Text) > 0 Then
                Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If
        Else
            ' Item-wise mode works out profit per group. GPAmt is the summed Total less the summed
            ' cost. GP% is that profit divided by the summed cost, with 1 used when the cost is
            ' zero, times 100. For example, Total 1200 and cost 1000 give 200 and 20.000.
            If ChkVendor.Checked = True Then
                Str = "select Null TagId,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,BillType,(Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=(select Top 1 CusCode from  " & MAINDB & ".Dbo.VendorProduct where isnull(active,'')<>'N' and isnull(de,'')<>'Y' and SubCode=D.SubCode)) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,SubProName ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC))/(case when (sum(D.PC))= 0 then 1 else (sum(D.PC)) end) *100 as Decimal(15,3)) [GP%],D.SubCode into SKSalesGP" & Trim(Node_ID) & " from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "
                If Val(TxtSearchBillNo.Text) > 0 Then
                    Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
                End If
                Str = Str & " group by billtype,D.TCusCode,rdate,recissno,SubProName,d.subcode,d.refno,d.yearcontrol,d.billno  "
            Else
                ' Without the vendor option, TagID is grouped and kept, so each tagged piece stays
                ' on its own line.
                Str = "select D.TagID,0 Sno1,d.refno,d.yearcontrol,d.billno BillNo1,Rdate,RecIssNo,0 Discount,0 Sno,BillType,(Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer where cuscode=D.TCusCode) CusName,CONVERT(VARCHAR(10), RDATE, 103) R_DATE,RecIssNo BillNO,Null INV_DATE,SubProName ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC))/(case when (sum(D.PC))= 0 then 1 else (sum(D.PC)) end) *100 as Decimal(15,3)) [GP%],D.SubCode into SKSalesGP" & Trim(Node_ID) & " from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "
                If Val(TxtSearchBillNo.Text) > 0 Then
                    Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
                End If
                Str = Str & " group by D.TagID,billtype,D.TCusCode,rdate,recissno,SubProName,d.subcode,d.refno,d.yearcontrol,d.billno  "
            End If

            Str = Str & " union all "
            ' The TOTAL row repeats the GP formula over all rows. Its GP% is therefore the overall
            ' margin, not the average of the row margins.
            Str = Str & " select Null TagId,1 Sno1,Null refno,Null yearcontrol,Null BillNo1,Null Rdate,Null RecIssNo,0 Discount,0 Sno,Null BillType,'TOTAL' CusName,Null R_DATE,Null BillNO,Null INV_DATE,Null ItemName,sum(D.PC) PC,sum(isnull(D.Total,0)) Rate,sum(D.Mrp) MRP,sum(isnull(D.Total,0))-sum(isnull(D.PC,0)) GPAmt,cast((sum(isnull(D.Total,0))-sum(D.PC))/(case when (sum(D.PC))= 0 then 1 else (sum(D.PC)) end) *100 as Decimal(15,3)) [GP%],Null SubCode  from SKSalesGPTMP" & Trim(Node_ID) & "  D inner join " & MAINDB & ".Dbo.SubProduct S on S.SubCode=D.Subcode where isnull(d.subcode,0)>0  and d.reciss='I' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "'  and isnull(D.De,'')<>'Y' "
            If Val(TxtSearchBillNo.Text) > 0 Then
                Str = Str & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNo.Text) & " "
            End If
        End If


        ' This creates the aggregate table. Every final select below reads from it, apart from the
        ' Sav lookup, which reads the work table.
        SKCREATE(Str, TranCon)
        SumReport = False
        ' For bill-wise, rows from the aggregate table are merged per bill. The Discount column
        ' was set to 0 above, so max(Discount) adds nothing to GPAmt.
        If ChkBillWise.Checked = True Then
            Str = "Select RefNo,YearControl,BillNo1,RDate,RecIssNo,0 Discount,0 Sno,Null BillType,CusName,R_Date,BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,3))  PurchaseValue,CAST(sum(Rate) as Decimal(15,3)) SalesValue,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,3))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1 from SKSalesGP" & Trim(Node_ID) & " group by Sno1,cusname,R_Date,BillNo1,RecIssNo,RefNo,YearControl,billno,RDate order by Sno1,Sno,Rdate,RecIssNo "
        Else
            ' SumReport records the Yes answer, and it is also used below to hide a grid column.
            If MsgBox("Summary Report", vbYesNo + vbQuestion, "M.Anand") = vbYes Then
                SumReport = True
                ' The button value 1 (OK/Cancel) plus 2 (Abort/Retry/Ignore) makes 3, the
                ' Yes/No/Cancel set. S holds the result as text. S = 6 is Yes (customer-wise), 7
                ' is No (product-wise), and Cancel gives 2, which falls to the single-total
                ' branch.
                Dim S As String = MsgBox("Customer Wise [YES]  ProductWise [NO]  WITH OUT SELECTION [CANCEL]", vbOKCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question, "M.Anand")
                Dim Divisionwise As Boolean = False
                ' The division choice is offered only for these three company codes.
                If UCase(Trim(compcode)) = "SRR61" Or UCase(Trim(compcode)) = "SRR62" Or UCase(Trim(compcode)) = "SRR63" Then
                    If MsgBox("Division Wise ", vbYesNo + vbQuestion, "M.Anand") = vbYes Then Divisionwise = True
                End If
                If Divisionwise = True Then
                    ' ItemName is replaced with each row's division name, so choosing product-wise
                    ' then groups by division. If the update fails, the handler stops before
                    ' loading the grid.
                    If SKCREATE("UpDate SKSalesGP" & Trim(Node_ID) & " set ItemName=B.Division from SKSalesGP" & Trim(Node_ID) & " A," & MAINDB & ".dbo.Division B," & MAINDB & ".dbo.SubProduct C where a.subcode=c.subcode and b.divisioncode=c.divisioncode ", TranCon) = False Then
                        MsgBox("Create Error. Kindly ReTry", vbCritical, "M.Anand")

                        Exit Sub
                    End If
                End If

                ' Grouping by Sno1 as well keeps the TOTAL row apart from the customer, item or
                ' overall groups, and it still sorts last.
                If S = 6 Then
                    Str = "Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,3))  PurchaseValue,CAST(sum(Rate) as Decimal(15,3))  SalesValue,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,3))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1 from SKSalesGP" & Trim(Node_ID) & " group by Sno1,cusname order by Sno1,Sno,Rdate,RecIssNo "
                ElseIf S = 7 Then
                    Str = "Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,Null CusName,Null R_Date,Null BillNo,Null Inv_Date,ItemName,CAST(sum(Pc) as Decimal(15,3))  PurchaseValue,CAST(sum(Rate) as Decimal(15,3))  SalesValue,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,3))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1 from SKSalesGP" & Trim(Node_ID) & " group by Sno1,itemname order by Sno1,Sno,Rdate,RecIssNo "
                Else
                    Str = "Select Null RefNo,Null YearControl,Null BillNo1,Null RDate,Null RecIssNo,0 Discount,0 Sno,Null BillType,Null CusName,Null R_Date,Null BillNo,Null Inv_Date,Null ItemName,CAST(sum(Pc) as Decimal(15,3))  PurchaseValue,CAST(sum(Rate) as Decimal(15,3))  SalesValue,0 MRP,CAST(isnull(max(Discount),0)+sum(isnull(Rate,0)-isnull(PC,0)) as Decimal(15,3))  GPAmt,cast((isnull(max(Discount),0)+(sum(isnull(Rate,0)-isnull(PC,0))))/(case when (sum(isnull(PC,0)))= 0 then 1 else (sum(isnull(PC,0))) end) *100 as Decimal(15,3)) [GP%],Null SubCode,Sno1 from SKSalesGP" & Trim(Node_ID) & " group by Sno1 order by Sno1,Sno,Rdate,RecIssNo "
                End If
            Else

                ' The detailed view rounds money to whole units, while the other views keep three
                ' decimals. Sav takes the savings flag from the first work-table row whose BillNo
                ' equals the aggregate row's BillNo1.
                Str = "Select RefNo,YearControl,BillNo1,RDate,RecIssNo,0 Discount,0 Sno,BillType,CusName,R_Date,BillNo,TagID,ItemName,CAST(Pc as Decimal(15,0))  PurchaseValue,CAST(Rate as Decimal(15,0))  SalesValue,0 MRP,CAST(GPAMT as Decimal(15,0))  GPAmt,[GP%],SubCode,Sno1,(Select top 1 Savings from SKSalesGPTMP" & Trim(Node_ID) & " where BillNo=D.BillNo1) Sav from SKSalesGP" & Trim(Node_ID) & " D order by Sno1,Sno,Rdate,RecIssNo "
            End If
        End If
        Da = New SqlDataAdapter(Str, ConAdo)
        Ds = New DataSet
        ' The DataSet table name carries Node_ID, and the grid binding below looks it up by that
        ' same name.
        Da.Fill(Ds, "SKSALEGP" & Node_ID)
        MsfSalesMan.Visible = False
        With MSF
            ' Clearing DataSource first makes the grid rebuild its columns for the new query's
            ' layout.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSALEGP" & Node_ID)
            .Refresh()
            ' The grid hides or sizes columns by position. The same indexes are used for every
            ' query shape, so any change to the select column lists moves which column each of
            ' these settings hits.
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
            ' Column 11 is hidden only for the bill-wise and summary layouts.
            If ChkBillWise.Checked = True Or SumReport = True Then
                .Cols(11).Visible = False
            End If

            .Cols(12).Width = 250
            .Cols(13).Width = 70
            .Cols(14).Width = 70
            .Cols(15).Visible = False
            .Cols(16).Width = 60
            .Cols(17).Width = 50
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            Dim SOBJ1 As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJSELECT As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJGRID As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJSELECT1 As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJBILLENABLE As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJBILLDISABLE As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJAMT As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJTOTQTY As C1.Win.C1FlexGrid.CellStyle
            Dim SOBJRED As C1.Win.C1FlexGrid.CellStyle
            SOBJ1 = Nothing
            SOBJTOTQTY = Nothing
            SOBJGRID = Nothing
            SOBJSELECT1 = Nothing
            SOBJBILLENABLE = Nothing
            SOBJAMT = Nothing
            SOBJBILLDISABLE = Nothing
            SOBJSELECT = Nothing
            SOBJGRID = Nothing
            ' Named styles are added to the grid's style collection each time the view runs.
            SOBJGRID = .Styles.Add("Yellow")
            SOBJGRID.BackColor = Color.Yellow
            SOBJSELECT = Nothing
            SOBJSELECT = .Styles.Add("Cyan")
            SOBJSELECT.BackColor = Color.Cyan
            SOBJ1 = Nothing
            SOBJ1 = .Styles.Add("White")
            SOBJ1.BackColor = Color.White
            SOBJTOTQTY = Nothing
            SOBJTOTQTY = .Styles.Add("Blue")
            SOBJTOTQTY.BackColor = Color.MediumPurple
            SOBJSELECT1 = Nothing
            SOBJSELECT1 = .Styles.Add("Green")
            SOBJSELECT1.BackColor = Color.LightGreen
            SOBJBILLENABLE = Nothing
            SOBJBILLENABLE = .Styles.Add("Rose")
            SOBJBILLENABLE.BackColor = Color.DeepPink
            SOBJBILLDISABLE = Nothing
            SOBJBILLDISABLE = .Styles.Add("Gray")
            SOBJBILLDISABLE.BackColor = Color.LightGray
            SOBJAMT = Nothing
            SOBJAMT = .Styles.Add("Orange")
            SOBJAMT.BackColor = Color.Orange
            SOBJRED = Nothing
            SOBJRED = .Styles.Add("Red")
            SOBJRED.BackColor = Color.LightPink
            Dim Col As Integer = 0
            ' The loop starts at 1 to skip the header row. Each row is coloured whole, cyan for
            ' the TOTAL row (Sno1 = 1) and white for the rest, so colours from an earlier view are
            ' overwritten.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno1")) = 1 Then
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, SOBJSELECT)
                    Next

                Else
                    For Col = 0 To .Cols.Count - 1
                        .SetCellStyle(I, Col, SOBJ1)
                    Next

                End If
            Next
            ' Columns are sized to their contents only after the fixed widths above are set, so
            ' those widths can change here.
            .AutoSizeCols()
        End With

    End Sub
End Class
