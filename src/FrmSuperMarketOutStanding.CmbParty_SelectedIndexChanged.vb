' When a party is picked, its open outstanding bills are grouped into the Msf grid with payment,
' receipt, balance and age in days. The grid is then written to a report table named with Node_ID
' and read back, keeping only rows with a nonzero amount. The grid is rebuilt from that table, the
' totals are worked out again, and the customer's address lines are listed in LstName.
' StrAgainstCode, StrProjectCode and PCBillNo hold the group key in both grid passes and are reset
' before each pass.
Imports System.Data.Odbc
Imports ADODB
Imports C1.Win.C1BarCode
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form
    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged
        Dim ssql As String = ""
        ViewState = False
        ' The party code is the number after the backtick in the combo text. For "Ravi`45", InStr
        ' gives 5, Mid from 6 gives "45" and Val gives 45. Text with no backtick, or a code of 0,
        ' is rejected here.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid", MsgBoxStyle.ApplicationModal) : CmbParty.Focus() : Exit Sub
        End If
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""

        TxtTotBal.Text = ""

        ' Only rows not flagged de='Y' are read, and only for bills whose signed sum is nonzero,
        ' where R counts plus and anything else minus. Ordering by BillNo, AgainstCusCode and
        ' ProjectCode keeps each group's rows next to each other, which the grouping loop below
        ' needs.
        ssql = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"

        Dim Rs As SqlClient.SqlDataReader
        Rs = SKDATA(ssql, TranCon)
        Msf.Clear()
        Msf.Rows.Count = 1
        Msf.Cols.Count = 11
        Msf.Row = Msf.Rows.Count - 1
        Msf.Item(Msf.Row, 0) = "RDate"
        Msf.Item(Msf.Row, 1) = "InvNo"
        Msf.Item(Msf.Row, 3) = "Payment"
        Msf.Item(Msf.Row, 4) = "Receipt"
        Msf.Item(Msf.Row, 5) = "Balance"
        Msf.Item(Msf.Row, 2) = "Days"
        Msf.Item(Msf.Row, 6) = "Credit"
        Msf.Item(Msf.Row, 7) = "BillNo"
        Msf.Item(Msf.Row, 8) = "AgainstCusCode"
        Msf.Item(Msf.Row, 9) = "ProjectCode"
        Msf.Item(Msf.Row, 10) = "BillDate"
        ' Columns 7 to 10 are hidden but carry the group keys and bill date that the insert loop
        ' writes out.
        Msf.Cols(7).Width = 0
        Msf.Cols(8).Width = 0
        Msf.Cols(9).Width = 0
        Msf.Cols(10).Width = 0
        Dim PCBillNo As String
        Dim PCBillDt As Date
        PCBillNo = ""
        ' PCBillNo starts empty and the query excludes empty bill numbers, so the first record
        ' always opens a new grid row.
        StrAgainstCode = 0
        StrProjectCode = 0
        Do While Rs.Read
            ' A new grid row starts when the bill number (compared without regard to case), the
            ' against code or the project code changes. Otherwise the record's amount adds into
            ' the current row.
            If UCase(Trim(PCBillNo)) <> UCase(Trim(Rs("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(Rs("ProjectCode") & "") Then
                PCBillDt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                PCBillDt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                PCBillNo = Rs("billno") & ""
                Msf.Item(Msf.Row, 0) = Format(Rs("RDate"), "dd/MMM/yyyy")
                Msf.Item(Msf.Row, 7) = Rs("BillNo") & ""
                Msf.Item(Msf.Row, 8) = Val(Rs("AgainstCuscode") & "")
                Msf.Item(Msf.Row, 9) = Val(Rs("Projectcode") & "")
                If Trim(Rs("BillDate") & "") <> "" Then
                    Msf.Item(Msf.Row, 10) = Format(Rs("BillDate"), "dd/MMM/yyyy")
                Else
                    Msf.Item(Msf.Row, 10) = ""
                End If
                ' When InvoiceNo is blank, RecIssNo is shown instead.
                Msf.Item(Msf.Row, 1) = IIf(Trim(Rs("InvoiceNo") & "") = "", Trim(Rs("RecIssNo") & ""), Trim(Rs("InvoiceNo") & ""))
                StrProjectCode = Val(Trim(Rs("Projectcode") & ""))
                StrAgainstCode = Val(Trim(Rs("againstcuscode") & ""))
            End If
            ' R records add to Receipt (column 4) and TxtTotCr, and all other records add to
            ' Payment (column 3) and TxtTotDr.
            If UCase(Trim(Rs("RecIss") & "")) = "R" Then
                Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4)) + Val(Rs("Amount") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs("Amount") & ""), "0.00")
            Else
                Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3)) + Val(Rs("Amount") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs("Amount") & ""), "0.00")
            End If
            ' The balance is recomputed after every record as receipt minus payment. For example,
            ' R 500 and I 200 give 300.00.
            Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00")
            ' Days counts from the group's first RDate to DtpTranDate. For example, 01/Jan to
            ' 31/Jan gives 30.
            Msf.Item(Msf.Row, 2) = DateDiff(DateInterval.Day, PCBillDt, DtpTranDate.Value)
        Loop
        Rs.Close()
        Dim ssql1 As String
        ssql1 = ""
        SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
        ' The table name carries Node_ID, so each node builds its own report table. SKCLEAR is
        ' called with that name just before this create.
        ssql1 = "Create Table  " + RepTranDB + ".Dbo.OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime)"
        SKCREATE(ssql1, TranCon)
        Dim GridRow As Long
        With Msf
            ' The loop starts at 1 to skip the header row.
            For GridRow = 1 To .Rows.Count - 1
                .Row = GridRow
                ssql1 = ""
                ssql = ""
                ssql1 = "RDate,"
                ssql = ssql & "'" & Trim(Msf.Item(Msf.Row, 0)) & "',"
                ssql1 = ssql1 & "BillNo,"
                ' Single quotes in text values are doubled so the literal stays valid SQL.
                ssql = ssql & "'" & Replace(Trim(Msf.Item(Msf.Row, 7)), "'", "''") & "',"
                ' BillDate is added to the column list only when present, so a missing bill date
                ' is not written.
                If Trim(Msf.Item(Msf.Row, 10)) <> "" Then
                    ssql1 = ssql1 & "BillDate,"
                    ssql = ssql & "'" & Trim(Msf.Item(Msf.Row, 10)) & "',"
                End If
                ssql1 = ssql1 & "AgainstCusCode,"
                ssql = ssql & Val(Msf.Item(Msf.Row, 8)) & ","
                ssql1 = ssql1 & "ProjectCode,"
                ssql = ssql & Val(Msf.Item(Msf.Row, 9)) & ","
                ssql1 = ssql1 & "InvoiceNo,"
                ssql = ssql & "'" & Replace(Trim(Msf.Item(Msf.Row, 1)), "'", "''") & "',"
                ssql1 = ssql1 & "Credit,"
                ' Payment (column 3) is stored as Credit and Receipt (column 4) as Debit, and
                ' Balance is stored as Debit minus Credit. The reload below maps them back the
                ' same way.
                ssql = ssql & Format(Val(Msf.Item(Msf.Row, 3)), "0.00") & ","
                ssql1 = ssql1 & "Debit,"
                ssql = ssql & Format(Val(Msf.Item(Msf.Row, 4)), "0.00") & ","
                ssql1 = ssql1 & "Balance,"
                ssql = ssql & Format(Val(Msf.Item(Msf.Row, 4)) - Val(Msf.Item(Msf.Row, 3)), "0.00") & ","
                ssql1 = ssql1 & "Days"
                ssql = ssql & Val(Trim(Msf.Item(Msf.Row, 2))) & ""
                ssql = "Insert into  " + RepTranDB + ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & (ssql1) & ") values (" & (ssql) & ")"
                ' On a failed insert the method exits, leaving the first-pass grid and totals on
                ' screen and no address list.
                If SKCREATE(ssql, TranCon) = False Then
                    MsgBox("Error Occured Kindly Retry") : Exit Sub
                End If
            Next
        End With
        ' The totals are cleared because the second pass adds them up again from the report table.
        TxtTotCr.Text = ""
        TxtTotDr.Text = ""
        TxtTotBal.Text = ""
        ' Rows whose net amount or balance is zero are dropped. Ordering by RDate first puts the
        ' rebuilt grid in date order rather than bill order.
        ssql = "Select * from  " + RepTranDB + ".Dbo.OutStandRec" & Trim(Node_ID) & " where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0) Order by  RDate,BillNo,Againstcuscode"
        Rs = SKDATA(ssql, TranCon)
        With Msf
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 11
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "RDate"
            .Item(.Row, 1) = "InvNo"
            .Item(.Row, 3) = "Payment"
            .Item(.Row, 4) = "Receipt"
            .Item(.Row, 5) = "Balance"
            .Item(.Row, 2) = "Days"
            .Item(.Row, 6) = "Credit"
            .Item(.Row, 7) = "BillNo"
            .Item(.Row, 8) = "AgainstCusCode"
            .Item(.Row, 9) = "ProjectCode"
            .Item(.Row, 10) = "BillDate"
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
            PCBillNo = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While Rs.Read
                ' Each table row is already one group, so a new grid row forms for every record
                ' unless two adjacent rows share all three keys.
                If UCase(Trim(PCBillNo)) <> UCase(Trim(Rs("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(Rs("ProjectCode") & "") Then
                    PCBillDt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                    Msf.Rows.Count = Msf.Rows.Count + 1
                    Msf.Row = Msf.Rows.Count - 1
                    PCBillDt = Format(Rs("Rdate"), "dd/MMM/yyyy")
                    PCBillNo = Rs("billno") & ""
                    .Item(.Row, 0) = Format(Rs("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = Trim(Rs("BillNo") & "")
                    .Item(.Row, 8) = Val(Rs("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(Rs("Projectcode") & "")
                    If Trim(Rs("BillDate") & "") <> "" Then
                        .Item(.Row, 10) = Format(Rs("BillDate"), "dd/MMM/yyyy")
                    Else
                        .Item(.Row, 10) = ""
                    End If
                    .Item(.Row, 1) = Trim(Rs("InvoiceNo") & "")
                    StrProjectCode = Val(Trim(Rs("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(Rs("AgainstCusCode") & ""))
                End If
                ' Debit goes back into Receipt and TxtTotCr, and Credit into Payment and TxtTotDr,
                ' reversing the mapping used in the insert.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs("Debit") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs("Debit") & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs("Credit") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs("Credit") & ""), "0.00")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Zero amounts are shown blank. Val("") is 0, so a later record in the same row
                ' still adds correctly.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days is taken from the stored value, not worked out again from the dates.
                .Item(.Row, 2) = Val(Rs("Days") & "")
                .TopRow = 1
            Loop
        End With
        ' The total balance is total receipts minus total payments. For example, 1000.00 minus
        ' 400.00 gives 600.00.
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        With LstName
            .Items.Clear()
            .Clear()
            Rs.Close()
            ' The customer record comes from MainCon, and DealerSeal is taken from the first
            ' matching AcHeadMaster row in TRANDB.
            Rs = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
            r = 0
            Do While Rs.Read
                ' The list is cleared for each record, so only the last matching customer's
                ' details stay on screen.
                .Clear()
                ' The customer name becomes the single column header, 500 pixels wide.
                .Columns.Add(IIf(Rs("cusname") & "" = "", "", Rs("cusname")), 500, HorizontalAlignment.Left)
                ssql = ""
                ' Each nonblank field is added as one list line, in this fixed order: dealer seal,
                ' sof, cof, door number, the three address lines, area, city with pincode, phone,
                ' then cell.
                ssql = IIf(Rs("DealerSeal") & "" = "", "", Rs("DealerSeal"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("sof") & "" = "", "", Rs("sof"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("cof") & "" = "", "", Rs("cof"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("doorno") & "" = "", "", Rs("doorno"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("add1") & "" = "", "", Rs("add1"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("add2") & "" = "", "", Rs("add2"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("add3") & "" = "", "", Rs("add3"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("area") & "" = "", "", Rs("area"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ' City and pincode are joined by three spaces. If both are blank, Trim leaves an
                ' empty string and no line is added.
                ssql = IIf(Rs("city") & "" = "", "", Rs("city")) & "   " & IIf(Rs("pincode") & "" = "", "", Rs("pincode"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("phone") & "" = "", "", Rs("phone"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))

                ssql = ""
                ssql = IIf(Rs("cell") & "" = "", "", Rs("cell"))
                If Trim(ssql) <> "" Then .Items.Add(Trim(ssql))
                r = r + 1
            Loop
            ' r counts customer records. When it is zero the warning is shown, but the grid
            ' already holds that code's outstanding rows.
            If r = 0 Then
                MsgBox("Party Name Invalid", MsgBoxStyle.ApplicationModal)
            End If
            Rs.Close()
        End With
        TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    End Sub
End Class
