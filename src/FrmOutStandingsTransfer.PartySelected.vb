' Rebuilds the outstanding-bills grid whenever a party is picked in CmbParty. The party code is
' read from the text after the backtick in CmbParty. Outstanding records for that party are
' totalled into one grid row per bill, against-customer and project key. Those rows are then
' written to a per-node report table and read back in date order for display. The party's name and
' address lines are finally loaded into LstName. TxtTotCr, TxtTotDr and TxtTotBal are rebuilt
' along the way.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

  Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

        Dim StrQry As String = "", ChkDate As Date
    Dim Rs As SqlDataReader, TmpStr As String

    ViewState = False
        ' The party code is the number after the backtick, so "Name`125" gives 125. With no
        ' backtick, InStr returns 0 and Mid keeps the whole text, so a plain name gives Val 0 and
        ' the handler stops here.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Then
            MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
        End If
    TxtTotCr.Text = ""
    TxtTotDr.Text = ""
    TxtTotBal.Text = ""
    ' Every branch keeps records not marked de='Y', with a non-empty BillNo, whose bill nets to
    ' non-zero when receipts ('R') count positive and other entries negative. The branches differ
    ' only in which bills qualify: OUTSTANDING excludes flag AD, ADVANCE takes only AD,
    ' ORDERADVANCE takes bills on undelivered JO orders, and anything else takes all bills.
    If UCase(Trim(CboColl.Text)) = "OUTSTANDING" Then
            StrQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & _
            Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in" & _
     "(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " & _
     " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
     " and isnull(Flag,'') not in('AD') group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" & _
     " and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        ElseIf UCase(Trim(CboColl.Text)) = "ADVANCE" Then
            StrQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & _
            Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in" & _
     "(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " & _
     " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
     " and isnull(Flag,'') in('AD') group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" & _
     " and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
    ElseIf UCase(Trim(CboColl.Text)) = "ORDERADVANCE" Then
      StrQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & _
           Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in" & _
    "(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " & _
    " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
    " and isnull(BillNo,'') in(Select distinct BillNo from " & TRANDB & ".Dbo.JewelOrder where isnull(de,'')<>'Y'" & _
    " and isnull(OrderNo,'') like 'JO%' and isnull(delivered,'')<>'Y') group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" & _
    " and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
        Else
            StrQry = "Select * from Outstanding Where isnull(de,'')<>'Y' and CusCode=" & _
            Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & " and Billno in" & _
     "(Select distinct Billno from outstanding where isnull(de,'')<>'Y' " & _
     " and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & _
     " group by billno having sum(case when reciss='R' then amount else -amount end)<>0)" & _
     " and isnull(Billno,'')<>''  Order by  BillNo,Againstcuscode,ProjectCode,RDate"
    End If
    ' The sort order BillNo, AgainstCusCode, ProjectCode, RDate keeps each key's records adjacent,
    ' which the grouping loop below depends on. It also makes the earliest RDate of a key arrive
    ' first.
    Rs = SKDATA(StrQry, TranCon)
      With Msf
        .Clear()
        ' Row 0 is the header row. Columns 7 to 10 are hidden at width 0 but carry the key and
        ' bill date into the insert step.
        .Rows.Count = 1 : .Cols.Count = 11 : .Row = .Rows.Count - 1
        .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo" : .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt"
        .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days" : .Item(.Row, 6) = "Credit"
        .Item(.Row, 7) = "BillNo" : .Item(.Row, 8) = "AgainstCusCode" : .Item(.Row, 9) = "ProjectCode"
        .Item(.Row, 10) = "BillDate"
        .Cols(7).Width = 0 : .Cols(8).Width = 0 : .Cols(9).Width = 0 : .Cols(10).Width = 0
        ' A new grid row starts only when BillNo (case-insensitive), AgainstCusCode or ProjectCode
        ' differs from the previous record. Every following record with the same key is added into
        ' that row. The first record always starts a row because the query excludes empty BillNo.
        TmpStr = "" : StrAgainstCode = 0 : StrProjectCode = 0 : Do While Rs.Read
          If UCase(Trim(TmpStr)) <> UCase(Trim(Rs!Billno & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs!Againstcuscode & "")) Or _
                  Val(StrProjectCode) <> Val(Rs!ProjectCode & "") Then
            ' ChkDate keeps the first (earliest) RDate of the key, and Days is measured from it.
            ChkDate = Format(Rs!RDate, "dd/MMM/yyyy")
            .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                  ChkDate = Format(Rs!RDate, "dd/MMM/yyyy")
            TmpStr = Rs!Billno & "" : .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy") : .Item(.Row, 7) = Rs!BillNo & ""
            .Item(.Row, 8) = Val(Rs!AgainstCuscode & "") : .Item(.Row, 9) = Val(Rs!Projectcode & "")
            If Trim(Rs!BillDate & "") <> "" Then
              .Item(.Row, 10) = Format(Rs!BillDate, "dd/MMM/yyyy")
            Else
              .Item(.Row, 10) = ""
            End If
            ' InvNo falls back to RecissNo when the record has no InvoiceNo.
            .Item(.Row, 1) = IIf(Trim(Rs!InvoiceNo & "") = "", Trim(Rs!RecissNo & ""), Trim(Rs!InvoiceNo & ""))
                  StrProjectCode = Val(Trim(Rs!Projectcode & "")) : StrAgainstCode = Val(Trim(Rs!againstcuscode & ""))
          End If
                ' Receipts add to column 4 and all other entries add to column 3, and Balance is
                ' receipts minus payments. For example, R 1000 and I 400 give Receipt 1000.00,
                ' Payment 400.00 and Balance 600.00.
                If UCase(Trim(Rs!RecIss & "")) = "R" Then
                    .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs!Amount & ""), "0.00")
                    TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs!Amount & ""), "0.00")
                Else
                    .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs!Amount & ""), "0.00")
                    TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs!Amount & ""), "0.00")
                End If
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                ' Days runs from the key's first RDate to DtpTranDate, so a record dated five days
                ' before the transaction date shows 5.
                .Item(.Row, 2) = DateDiff(DateInterval.Day, ChkDate, DtpTranDate.Value)
            Loop
      End With
    Dim TmpVar As String = ""
    ' The report table name is suffixed with Node_ID, so each node works in its own table. The
    ' table is cleared and recreated on every party change. CusName, Cell and Address are not
    ' filled by this handler.
    SKCLEAR("OutStandRec" & Trim(Node_ID), RepTranCon)
    SKCREATE("Create Table  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(Rno int identity(1,1),RDate smalldatetime,BillNo varchar(50),InvoiceNo varchar(50),CusName varchar(50),Cell Varchar(50),Address varchar(500),CusCode Decimal(20,5),Credit Decimal(15,2),Debit Decimal(15,2),Balance Decimal(15,2),Days int,AgainstCusCode decimal(20,5),ProjectCode int,BillDate smalldatetime)", TranCon)
    With Msf
      ' TmpVar (column list) and StrQry (value list) are built in step so each value lines up with
      ' its column name. Single quotes in text are doubled before quoting.
      For I As Long = 1 To .Rows.Count - 1
        .Row = I
        TmpVar = "RDate,"
        StrQry = "'" & Trim(.Item(.Row, 0)) & "',"
        TmpVar = TmpVar & "BillNo,"
        StrQry = StrQry & "'" & Replace(Trim(.Item(.Row, 7)), "'", "''") & "',"
        ' BillDate is left out of the insert when blank, so the column stays NULL instead of
        ' receiving an empty string.
        If Trim(.Item(.Row, 10)) <> "" Then
          TmpVar = TmpVar & "BillDate,"
          StrQry = StrQry & "'" & Trim(.Item(.Row, 10)) & "',"
        End If
        TmpVar = TmpVar & "AgainstCusCode,"
        StrQry = StrQry & Val(.Item(.Row, 8)) & ","
        TmpVar = TmpVar & "ProjectCode,"
        StrQry = StrQry & Val(.Item(.Row, 9)) & ","
        TmpVar = TmpVar & "InvoiceNo,"
        StrQry = StrQry & "'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "',"
        ' Credit is written from the Payment column and Debit from the Receipt column. The
        ' read-back below maps them the same way in reverse, so the grid shows the figures in
        ' their original columns.
        TmpVar = TmpVar & "Credit,"
        StrQry = StrQry & Format(Val(.Item(.Row, 3)), "0.00") & ","
        TmpVar = TmpVar & "Debit,"
        StrQry = StrQry & Format(Val(.Item(.Row, 4)), "0.00") & ","
        TmpVar = TmpVar & "Balance,"
        StrQry = StrQry & Format((Val(.Item(.Row, 4)) - Val(.Item(.Row, 3))), "0.00") & ","
        TmpVar = TmpVar & "Days"
        StrQry = StrQry & Val(Trim(.Item(.Row, 2))) & ""
        ' When an insert reports False, the handler stops. Rows already inserted stay in the
        ' table, and the first-pass grid stays on screen.
        If SKCREATE("Insert into  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & "(" & TmpVar & ") values " & _
            "(" & StrQry & ")", TranCon) = False Then
          MsgBox("Error Occured Kindly Retry") : Exit Sub
        End If
      Next
    End With
    TxtTotCr.Text = "" : TxtTotDr.Text = "" : TxtTotBal.Text = ""
    ' Only keys with a non-zero net or balance are read back. They now come in RDate order rather
    ' than by bill.
    StrQry = "Select * from  " & RepTranDB & ".Dbo.OutStandRec" & Trim(Node_ID) & " where (isnull(credit,0)-isnull(debit,0)<>0 or isnull(Balance,0)<>0) Order by  RDate,BillNo,Againstcuscode"
    Rs = SKDATA(StrQry, TranCon)
      With Msf
        .Clear()
        .Rows.Count = 1 : .Cols.Count = 11 : .Row = .Rows.Count - 1
        .Item(.Row, 0) = "RDate" : .Item(.Row, 1) = "InvNo" : .Item(.Row, 3) = "Payment" : .Item(.Row, 4) = "Receipt"
        .Item(.Row, 5) = "Balance" : .Item(.Row, 2) = "Days" : .Item(.Row, 6) = "Credit"
        .Item(.Row, 7) = "BillNo" : .Item(.Row, 8) = "AgainstCusCode" : .Item(.Row, 9) = "ProjectCode"
        .Item(.Row, 10) = "BillDate"
        .Cols(7).Width = 0 : .Cols(8).Width = 0 : .Cols(9).Width = 0 : .Cols(10).Width = 0
        ' Each key has one row in the report table, so grid rows here merge only if the same key
        ' appears in two adjacent records.
        TmpStr = "" : StrAgainstCode = 0 : StrProjectCode = 0 : Do While Rs.Read()
          If UCase(Trim(TmpStr)) <> UCase(Trim(Rs!Billno & "")) Or Val(StrAgainstCode) <> Val(Trim(Rs!AgainstCusCode & "")) Or _
                  Val(StrProjectCode) <> Val(Rs!ProjectCode & "") Then
                  ChkDate = Format(Rs!RDate, "dd/MMM/yyyy")
                  .Rows.Count = .Rows.Count + 1 : .Row = .Rows.Count - 1
                  ChkDate = Format(Rs!RDate, "dd/MMM/yyyy")
            TmpStr = Rs!Billno & "" : .Item(.Row, 0) = Format(Rs!RDate, "dd/MMM/yyyy") : .Item(.Row, 7) = Trim(Rs!BillNo & "")
            .Item(.Row, 8) = Val(Rs!AgainstCuscode & "") : .Item(.Row, 9) = Val(Rs!Projectcode & "")
            If Trim(Rs!BillDate & "") <> "" Then
              .Item(.Row, 10) = Format(Rs!BillDate, "dd/MMM/yyyy")
            Else
              .Item(.Row, 10) = ""
            End If
            .Item(.Row, 1) = Trim(Rs!InvoiceNo & "")
                  StrProjectCode = Val(Trim(Rs!Projectcode & "")) : StrAgainstCode = Val(Trim(Rs!AgainstCusCode & ""))
          End If
                ' Debit goes back to Receipt and Credit goes back to Payment, restoring the
                ' first-pass columns. Zero cells are then blanked for display only.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4)) + Val(Rs!Debit & ""), "0.00")
                TxtTotCr.Text = Format(Val(TxtTotCr.Text) + Val(Rs!Debit & ""), "0.00")
                .Item(.Row, 3) = Format(Val(.Item(.Row, 3)) + Val(Rs!Credit & ""), "0.00")
                TxtTotDr.Text = Format(Val(TxtTotDr.Text) + Val(Rs!Credit & ""), "0.00")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 4)) - Val(.Item(.Row, 3)), "0.00")
                If Val(.Item(.Row, 3)) = 0 Then .Item(.Row, 3) = ""
                If Val(.Item(.Row, 4)) = 0 Then .Item(.Row, 4) = ""
                If Val(.Item(.Row, 5)) = 0 Then .Item(.Row, 5) = ""
                ' Days is taken as stored rather than recomputed from DtpTranDate.
                .Item(.Row, 2) = Val(Rs!Days & "")
                .TopRow = 1
            Loop
    End With
    ' The balance total is receipts minus payments; for example, 1500.00 in receipts and 400.00 in
    ' payments give 1100.00.
    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
    With LstName
        .Items.Clear() : .Clear()
        ' DealerSeal comes from the first AcHeadMaster row with the same CusCode. Customer is read
        ' through MainCon while the grid data used TranCon.
        Rs = SKDATA("select *,(select Top 1 DealerSeal from " & TRANDB & ".Dbo.AcHeadMaster where CusCode=D.CusCode) DealerSeal from Customer d where cuscode=" & _
        Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))), MainCon)
        Dim i As Integer = 0
        Do While Rs.Read
            .Clear()
            ' The customer name becomes the single column header, and each non-blank address field
            ' after it becomes one line in the list.
            .Columns.Add(IIf(Rs!cusname & "" = "", "", Rs!cusname), 500, HorizontalAlignment.Left)
            StrQry = "" : StrQry = IIf(Rs!DealerSeal & "" = "", "", Rs!DealerSeal) : 'added on 15/12/2009(Master Seal)
            If Trim(StrQry) <> "" Then
                .Items.Add(Trim(StrQry)) 'added on 15/12/2009
            End If
            StrQry = "" : StrQry = IIf(Rs!sof & "" = "", "", Rs!sof)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!cof & "" = "", "", Rs!cof)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!doorno & "" = "", "", Rs!doorno)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!add1 & "" = "", "", Rs!add1)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!add2 & "" = "", "", Rs!add2)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!add3 & "" = "", "", Rs!add3)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If

            StrQry = "" : StrQry = IIf(Rs!area & "" = "", "", Rs!area)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If


            ' City and pincode share one line separated by spaces. When both are empty, Trim
            ' reduces the result to "" and the line is skipped.
            StrQry = "" : StrQry = IIf(Rs!city & "" = "", "", Rs!city) & "   " & IIf(Rs!pincode & "" = "", "", Rs!pincode)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
                StrQry = "" : StrQry = IIf(Rs!phone & "" = "", "", Rs!phone)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
            StrQry = "" : StrQry = IIf(Rs!cell & "" = "", "", Rs!cell)
                If Trim(StrQry) <> "" Then
                    .Items.Add(Trim(StrQry))
                End If
                i = i + 1
        Loop
            ' A zero count means no Customer row matched the code. The grid and totals stay filled
            ' even though the message appears.
            If i = 0 Then
                MsgBox("Party Name Invalid")
            End If
        Rs.Close()

    End With
    TxtTotBal.Text = Format(Val(TxtTotCr.Text) - Val(TxtTotDr.Text), "0.00")
  End Sub

End Class
