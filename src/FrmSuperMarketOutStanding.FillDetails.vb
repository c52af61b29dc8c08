' Builds the outstanding-bill grid Msf for the party chosen in CmbParty, plus the totals boxes,
' the project combo and the party address list. Outstanding rows are read and merged into one grid
' row per run of equal BillNo, AgainstCusCode and ProjectCode. The grid is then copied into a
' per-node scratch table OutStandRec plus Node_ID, and read back with zero-balance rows dropped
' and the rows re-sorted by date. The amounts already set against each bill by the entry being
' edited (ERefNo, ERecIssNo, ERDate) are placed in column 6. ViewState stays False until the whole
' load has finished.
Partial Public Class FrmSuperMarketOutStanding
    Inherits Form

    Private Sub FillDetails(ByVal ViewTF As Boolean)
        Dim Rdate As Date
        ' ViewState is held False while the grid is rebuilt and is only set to ViewTF at the end,
        ' so code that checks it can tell the grid is still loading.
        ViewState = False
        Dim Rno As Long
        Dim DtTemp As SqlClient.SqlDataReader = Nothing
        Dim StrTemp As String, StrQuer As String = ""
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' The party code is the number after the backtick in CmbParty.Text, so "Name`1025" gives
        ' 1025; with no backtick InStr returns 0 and Val reads the whole text. Each query keeps
        ' only bills whose received-minus-other sum is not zero.
        If EntMode = 1 Then
            ' For these company codes in mode 1, both the outer query and the subquery also filter
            ' on the branch number parsed from CboBranch in the same way as the party code.
            If UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                StrQuer = "Select * from Outstanding Where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & "  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            Else
                StrQuer = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0) and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
            End If
        Else
            ' In any mode other than 1, the union also brings in the bills touched by the entry
            ' being edited. Those bills stay listed even when the entry settles them to zero, so
            ' they can be re-allocated.
            StrQuer = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in(Select distinct Billno from outstanding where isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " group by billno having sum(case when reciss='R' then amount else -amount end)<>0 union Select distinct Billno from outstanding where RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and  isnull(de,'')<>'Y'  and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") and isnull(Billno,'')<>'' Order by BillNo,Againstcuscode,ProjectCode,RDate"
        End If
        DtTemp = conset.SKDATA(StrQuer, conset.TranCon)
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
            ' Columns 7 to 10 keep the grouping key and bill date for later use, but are hidden by
            ' setting their width to zero.
            .Cols(7).Width = 0
            .Cols(8).Width = 0
            .Cols(9).Width = 0
            .Cols(10).Width = 0
            StrTemp = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While DtTemp.Read
                ' A new grid row starts whenever the bill number (trimmed, case-insensitive),
                ' AgainstCusCode or ProjectCode differs from the previous reader row. This only
                ' merges correctly because the query orders by exactly these keys. With RDate last
                ' in that order, the row takes the group's earliest date.
                If UCase(Trim(StrTemp)) <> UCase(Trim(DtTemp("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DtTemp("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DtTemp("ProjectCode") & "") Then
                    Rdate = Format(DtTemp("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    Rdate = Format(DtTemp("Rdate"), "dd/MMM/yyyy")
                    StrTemp = DtTemp("billno") & ""
                    .Item(.Row, 0) = Format(DtTemp("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = DtTemp("BillNo") & ""
                    .Item(.Row, 8) = Val(DtTemp("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(DtTemp("Projectcode") & "")
                    If Trim(DtTemp("BillDate") & "") <> "" Then .Item(.Row, 10) = Format(DtTemp("BillDate"), "dd/MMM/yyyy") Else .Item(.Row, 10) = ""
                    ' The invoice column falls back to RecIssNo when the row has no InvoiceNo.
                    .Item(.Row, 1) = IIf(Trim(DtTemp("InvoiceNo") & "") = "", Trim(DtTemp("RecIssNo") & ""), Trim(DtTemp("InvoiceNo") & ""))
                    StrProjectCode = Val(Trim(DtTemp("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(DtTemp("againstcuscode") & ""))
                End If
                ' In edit mode, rows belonging to the entry being edited are left out of the sums.
                ' The bill's balance therefore shows what it was before that entry. The grid row
                ' for the bill is still created.
                If Val(DtTemp("RefNo") & "") = Val(ERefNo) And Val(DtTemp("RecIssNo") & "") = Val(ERecIssNo) And UCase(Format(DtTemp("RDate"), "dd/MMM/yyyy")) = UCase(Trim(ERDate)) And EntMode <> 1 Then
                Else
                    ' RecIss "R" amounts go to Receipt (col 4) and TxtTotCr; any other value goes
                    ' to Payment (col 3) and TxtTotDr. For example, R 1000 and I 400 on one bill
                    ' give Receipt 1000.00, Payment 400.00 and Balance 600.00.
                    If UCase(Trim(DtTemp("RecIss") & "")) = "R" Then
                        .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DtTemp("Amount") & ""), "0.00")
                        TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DtTemp("Amount") & ""), "0.00")
                    Else
                        .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DtTemp("Amount") & ""), "0.00")
                        TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DtTemp("Amount") & ""), "0.00")
                    End If
                End If
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days counts from the group's first RDate to DtpTranDate. It is rewritten on each
                ' reader row, but Rdate changes only when a group starts.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, Rdate, DtpTranDate.Value)
            Loop
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End With
        DtTemp.Close()
        Rno = 0

        ' The scratch table is named after Node_ID, so each node works in its own copy. It is
        ' dropped and recreated on every call.
        conset.SKCLEAR("OutStandRec" & Trim(conset.Node_ID), conset.TranCon)
        conset.SKCREATE("Create Table OutStandRec" & Trim(conset.Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime)", conset.TranCon)
        With Msf
            For Rno = 1 To .Rows.Count - 1
                .Row = Rno
                StrTemp = "RDate,"
                StrQuer = "'" & Replace(Trim(.Item(.Row, 0)), "'", "''") & "',"
                StrTemp += "BillNo,"
                StrQuer += "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"

                ' BillDate is left out of the column list when blank, so the column stays NULL
                ' rather than receiving an empty date string.
                If Trim(.Item(.Row, 10)) <> "" Then
                    StrTemp += "BillDate,"
                    StrQuer += "'" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "',"
                End If

                StrTemp += "AgainstCusCode,"
                StrQuer += Val(.Item(.Row, 8)) & ","
                StrTemp += "ProjectCode,"
                StrQuer += Val(.Item(.Row, 9)) & ","

                StrTemp += "InvoiceNo,"
                StrQuer += "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
                ' Payment (col 3) is stored as Credit and Receipt (col 4) as Debit. Balance is
                ' Debit minus Credit, so it matches grid col 5.
                StrTemp += "Credit,"
                StrQuer += Format(Val(.Item(.Row, 3)), "0.00") & ","
                StrTemp += "Debit,"
                StrQuer += Format(Val(.Item(.Row, 4)), "0.00") & ","
                StrTemp += "Balance,"
                StrQuer += Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00") & ","
                StrTemp += "Days"
                StrQuer += Val(Trim(.Item(.Row, 2))) & ""

                ' If an insert fails, the method stops here. The grid and totals still hold the
                ' first pass, and the project, allocation and address steps are skipped.
                If Not conset.SKCREATE("Insert into OutStandRec" & Trim(conset.Node_ID) & "(" & StrTemp & ") values (" & StrQuer & ")", conset.TranCon) Then
                    MsgBox("Error Occured Kindly Retry")
                    Exit Sub
                End If
            Next
        End With
        TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
        ' Balance was stored as Debit minus Credit, so both conditions hold exactly when the row's
        ' balance is non-zero; settled bills drop out here. Ordering by RDate first makes the grid
        ' date-wise.
        StrQuer = "Select * from OutstandRec" & Trim(conset.Node_ID) & "  where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0)  Order by  RDate,BillNo,Againstcuscode"

        DtTemp = conset.SKDATA(StrQuer, conset.TranCon)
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
            StrTemp = ""
            StrAgainstCode = 0
            StrProjectCode = 0
            Do While DtTemp.Read
                ' The scratch table holds one row per key, so this normally gives one grid row per
                ' table row. The same merge is kept in case keys repeat.
                If UCase(Trim(StrTemp)) <> UCase(Trim(DtTemp("billno") & "")) Or Val(StrAgainstCode) <> Val(Trim(DtTemp("AgainstCusCode") & "")) Or Val(StrProjectCode) <> Val(DtTemp("ProjectCode") & "") Then
                    Rdate = Format(DtTemp("Rdate"), "dd/MMM/yyyy")
                    .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                    Rdate = Format(DtTemp("Rdate"), "dd/MMM/yyyy")
                    StrTemp = DtTemp("billno") & ""
                    .Item(.Row, 0) = Format(DtTemp("RDate"), "dd/MMM/yyyy")
                    .Item(.Row, 7) = Trim(DtTemp("BillNo") & "")
                    .Item(.Row, 8) = Val(DtTemp("AgainstCuscode") & "")
                    .Item(.Row, 9) = Val(DtTemp("Projectcode") & "")
                    If Trim(DtTemp("BillDate") & "") <> "" Then .Item(.Row, 10) = Format(DtTemp("BillDate"), "dd/MMM/yyyy") Else .Item(.Row, 10) = ""
                    .Item(.Row, 1) = Trim(DtTemp("InvoiceNo") & "")
                    StrProjectCode = Val(Trim(DtTemp("Projectcode") & ""))
                    StrAgainstCode = Val(Trim(DtTemp("AgainstCusCode") & ""))
                End If

                ' Debit goes back to Receipt and Credit to Payment, which reverses the swap made
                ' on insert. The text totals are rebuilt from zero.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(DtTemp("Debit") & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(DtTemp("Debit") & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(DtTemp("Credit") & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(DtTemp("Credit") & ""), "0.00")

                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Zero amounts are blanked for display. The Val calls elsewhere read these blanks
                ' as 0.
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days is taken as stored, so it keeps the first-pass count measured against
                ' DtpTranDate.
                .Item(.Row, 2) = Val(DtTemp("Days") & "")
                .TopRow = 1
            Loop
            TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
        End With
        DtTemp.Close()

        ' The project combo is loaded from the main database with only the project whose code is
        ' SeleProjectCodeS, and that first item is selected.
        cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project  where projectCode=" & SeleProjectCodeS & "", conset.MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        If Msf.Rows.Count > 1 Then
            ' These are the edited entry's own Outstanding rows. Each amount is written to col 6
            ' of every grid row with the same BillNo: positive for "R", negated otherwise.
            ' Matching uses BillNo only, so later reader rows overwrite earlier ones for the same
            ' bill.
            StrQuer = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and RefNo=" & Val(ERefNo) & " and RecIssNo=" & Val(ERecIssNo) & " and RDate='" & Replace(Trim(ERDate), "'", "''") & "' and isnull(Billno,'')<>'' Order by BillNo,RDate"
            DtTemp = conset.SKDATA(StrQuer, conset.TranCon)
            Do While DtTemp.Read
                With Msf
                    Dim i As Integer = -1
                    For i = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(i, 7) & "")) = UCase(Trim(DtTemp("BillNo") & "")) Then
                            If UCase(Trim(DtTemp("RecISs") & "")) = "R" Then
                                .Item(i, 6) = Val(DtTemp("Amount") & "")
                            Else
                                .Item(i, 6) = Val(DtTemp("Amount") & "") * (-1)
                            End If
                        End If
                    Next
                End With
            Loop
            DtTemp.Close()
            ' calc1 and calc2 run only after col 6 has been filled, and only when the grid has at
            ' least one data row.
            calc1() : calc2()
            Msf.Visible = True
        End If
        With LstName
            .Items.Clear()
            .Clear()
            ' Customer details come from the main database. DealerSeal is pulled from AcHeadMaster
            ' in the TRANDB database.
            DtTemp = conset.SKDATA("select *,(select Top 1 DealerSeal from " & conset.TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), conset.MainCon)
            r = 0
            Do While DtTemp.Read
                ' Clear removes the columns and items on every reader row, so only the last
                ' matching customer is shown.
                .Clear()
                ' The single column header is the customer name, 500 wide. Each address or contact
                ' field below becomes its own item, and blank fields are skipped.
                .Columns.Add(IIf((DtTemp("cusname") & "") = "", "", DtTemp("cusname")), 500, HorizontalAlignment.Left)
                StrQuer = ""
                StrQuer = IIf((DtTemp("DealerSeal") & "") = "", "", DtTemp("DealerSeal"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("sof") & "") = "", "", DtTemp("sof"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("cof") & "") = "", "", DtTemp("cof"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("doorno") & "") = "", "", DtTemp("doorno"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("add1") & "") = "", "", DtTemp("add1"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("add2") & "") = "", "", DtTemp("add2"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("add3") & "") = "", "", DtTemp("add3"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("area") & "") = "", "", DtTemp("area"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                ' City and pincode share one item, separated by three spaces; if both are blank,
                ' the trimmed text is empty and nothing is added.
                StrQuer = IIf((DtTemp("city") & "") = "", "", DtTemp("city")) & "   " & IIf((DtTemp("pincode") & "") = "", "", DtTemp("pincode"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("phone") & "") = "", "", DtTemp("phone"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                StrQuer = ""
                StrQuer = IIf((DtTemp("cell") & "") = "", "", DtTemp("cell"))
                If Trim(StrQuer) <> "" Then .Items.Add(Trim(StrQuer))
                r = r + 1
            Loop
            ' r counts the customer rows read, so zero means the party code matched no customer.
            If r = 0 Then MsgBox("Party Name Invalid")
            DtTemp.Close()
        End With
        ViewState = ViewTF
        ' When opened for viewing, the cursor goes to the first data row's col 6, the per-bill
        ' amount column filled above.
        If ViewTF = True Then
            Msf.Row = 1 : Msf.Col = 6
            Msf.Focus()
        End If
    End Sub
End Class
