' Prints purchase records in two ways. RecPrint1 reads a reference number, receipt/issue number,
' receipt type, year code and date from Print.txt, then queries DPurchase for tax slabs,
' other-state status and either summary or line rows. It binds those rows to MsfSales, asks for a
' printer and a copy count, and calls SKPrintB.Print. Just before printing it sets form-level
' fields: TaxArray, IGST, PrnHead, the running totals and the line counters. RecPrint writes the
' rows already in MsfReport as a fixed-width text report and sends it to the printer through a
' batch file. The two date pickers pass focus along to CmdView when Enter is pressed.
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    Private Sub RecPrint1()
        Dim RefNo As Double, RifNo As String
        Dim Con1 As SqlClient.SqlConnection
        Dim sString As String
        Dim Cnt As Integer
        Dim rs123 As SqlClient.SqlDataReader = Nothing
        PrnHead = ""
        RefNo = 0 : RifNo = "" : Dim RecIss As String = "" : Dim YearCOde As String = ""
        Dim tdate As Date = Nothing
        ' Only the first five lines are used, in a fixed order. Each value is the text after the
        ' first colon, so "Ref:123" gives "123". A line with no colon gives InStr 0, so Mid starts
        ' at 1 and takes the whole line.
        FileOpen(1, SKCurDir & "\Print.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Cnt = 0
        Do Until EOF(1)
            Cnt = Cnt + 1
            ap = LineInput(1)
            If Cnt = 1 Then
                ' RefNo is a Double, so text that is not numeric fails the implicit conversion
                ' here.
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 2 Then
                RifNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 3 Then
                RecIss = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 4 Then
                YearCOde = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 5 Then
                ' Converting the date to dd/MMM/yyyy text and back drops any time part. The same
                ' format is then used in every rdate filter below.
                tdate = CDate(CDate(Mid(ap, InStr(1, ap, ":") + 1)).ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' These values go inside quoted SQL literals, so each single quote is doubled: A'B becomes
        ' A''B.
        RecIss = Replace(RecIss, "'", "''")
        YearCOde = Replace(YearCOde, "'", "''")
        Dim Icgst As Boolean = False
        sString = ""
        rs123 = Nothing
        ' Clearing slots 0 to 5 stops tax lines left over from an earlier print from showing up.
        TaxArray(0) = "" : TaxArray(1) = "" : TaxArray(2) = "" : TaxArray(3) = "" : TaxArray(4) = "" : TaxArray(5) = ""
        ' Matching rows are grouped by tax percent, lowest first, leaving out rows flagged De='Y'
        ' or adjflag='A'. The other queries below use the same filters.
        sString = "select Sum(Tax) Tax,Sum(Amount) Amount,isnull(TaxPer,0) TaxPer from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RifNo) & " and RecIss='" & Trim(RecIss) & "' and yearcontrol='" & Trim(YearCOde) & "' and isnull(de,'')<>'Y' and rdate='" & CDate(tdate).ToString("dd/MMM/yyyy") & "' " & _
        " group by isnull(TaxPer,0) order by isnull(TaxPer,0) "
        rs123 = SKDATA(sString, TranCon)
        Dim K As Integer = 0
        ' Slot 0 holds the column header, and each tax rate fills the next slot.
        TaxArray(K) = LSet("TAX  %", 6) & " " & RSet("AMOUNT", 13) & " " & RSet("TAX", 11) & " " & RSet("CGST %", 6) & " " & RSet("CGST AMT", 11) & " " & RSet("SGST %", 6) & " " & RSet("SGST AMT", 11)
        Do While rs123.Read
            K = K + 1
            ' CGST and SGST are each half the rate and half the tax. For example, TaxPer 3 and Tax
            ' 30 print as "1.5 %" and 15.00 in both columns.
            TaxArray(K) = LSet(Val(rs123!TaxPer & ""), 4) & " % " & RSet(Format(Val(rs123!Amount & ""), "0.00"), 13) & " " & RSet(Format(Val(rs123!Tax & ""), "0.00"), 11) & " " & RSet(Format(Val(rs123!TaxPer & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(rs123!Tax & "") / 2, "0.00"), 11) & " " & RSet(Format(Val(rs123!TaxPer & "") / 2, "") & " %", 6) & " " & RSet(Format(Val(rs123!Tax & "") / 2, "0.00"), 11)
        Loop
        IGST = False
        sString = "select * from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RifNo) & " and RecIss='" & Trim(RecIss) & "' and yearcontrol='" & Trim(YearCOde) & "' and isnull(de,'')<>'Y' and rdate='" & CDate(tdate).ToString("dd/MMM/yyyy") & "' " & _
        "and isnull(TaxType,'')='OTHERSTATE' "
        rs123 = SKDATA(sString, TranCon)
        ' IGST becomes True if any matching row has TaxType OTHERSTATE. Only the first row is
        ' read.
        If rs123.Read = True Then IGST = True
        ' No is the default button. Yes sums rows per SubCode, Remarks and Metal, using Null or 0
        ' in place of PCG, StGri and IntLineSet so the grid gets the same column names as the line
        ' query.
        If MsgBox("Summary", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "R.Vendor") = MsgBoxResult.Yes Then
            sString = "select (select top 1 ShName from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) HSNCode,D.SubCode,D.Metal,Null PCG,Null StGri,0 IntLineSet,isnull((select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=d.subcode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' PureWeights is 0 for metal T or D with StGri 'Y', NetWeight for STOCK INWARD
            ' entries, and PureWeight otherwise.
            sString = sString + "Remarks,sum(Pieces) Pieces,sum(Weight) Weights,sum(LessWeight) LessWeight,Sum(Alloy) Alloy,0 WasPer,sum(Wastage) Wastage,Sum(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 when isnull(EntryPoint,'') in('STOCK INWARD') then NetWeight else PureWeight end) PureWeights,Sum(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 else NetWeight end) NetWeight,Avg(Rate) Rate,sum(MakCharge) MakCharge,Sum(TotalAmt) TotalAmt,Sum(Tax) Tax from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RifNo) & " and RecIss='" & Trim(RecIss) & "' and yearcontrol='" & Trim(YearCOde) & "' and isnull(de,'')<>'Y' and rdate='" & CDate(tdate).ToString("dd/MMM/yyyy") & "' Group By D.SubCode,D.Remarks,D.Metal "
        Else
            sString = "select (select top 1 ShName from " & MAINDB & ".Dbo.Product with (nolock) where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) HSNCode,D.SubCode,D.LessWeight,D.NetWeight,D.Metal,D.PCG,D.StGri,D.IntLineSet,isnull((select Top 1 SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=d.subcode),'') PName,(select SubShName from " & Trim(MAINDB) & ".dbo.SubProduct with (nolock) where subcode=d.subcode) Proname,"
            ' Line rows are ordered by IntLineSet, then StGri, then Rno.
            sString = sString + "(Case when isnull(Metal,'') in('T','D') and isnull(StGri,'')='Y' then 0 when isnull(EntryPoint,'') in('STOCK INWARD') then NetWeight  else PureWeight end) PureWeights,Weight Weights,* from DPurchase D with (nolock) where isnull(De,'')<>'Y' and isnull(adjflag,'')<>'A' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(RifNo) & " and RecIss='" & Trim(RecIss) & "' and yearcontrol='" & Trim(YearCOde) & "' and isnull(de,'')<>'Y' and rdate='" & CDate(tdate).ToString("dd/MMM/yyyy") & "' Order By D.IntLineSet,D.StGri,Rno"
        End If
        ' This uses a separate connection from TranStr rather than TranCon. The Finally block
        ' closes it even when Fill fails.
        Con1 = New SqlClient.SqlConnection
        Con1.ConnectionString = TranStr
        Con1.Open()
        With MsfSales
            Dim DAdp As New SqlClient.SqlDataAdapter(sString, Con1)
            Dim DSet As New DataSet()
            Try
                DAdp.Fill(DSet, "SKSalP" & Node_ID)
            Finally
                Con1.Close()
            End Try
            ' Setting DataSource to Nothing first makes the grid rebind even if the table name has
            ' not changed.
            .DataSource = Nothing
            .DataSource = DSet.Tables("SKSalP" & Node_ID)
            .Refresh()
        End With
        ' If the printer dialog is cancelled, the grid stays filled but nothing is printed.
        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        SKPrintB.PrinterSettings.PrinterName = SKPrintDialog.PrinterSettings.PrinterName
        Dim TNoCopys As Integer = Val(InputBox("Enter the No of Copys", "", "", -1, -1))
        ' A cancelled, blank, non-numeric or non-positive entry gives Val 0 or less, so one copy
        ' is printed.
        If Val(TNoCopys) <= 0 Then TNoCopys = 1
        SKPrintB.PrinterSettings.Copies = TNoCopys
        SKPrintB.DefaultPageSettings.Landscape = False
        DeliveryChallon = False
        ' Printing happens only on Yes. The totals and line counters are reset right before Print,
        ' so each print starts from zero.
        If MsgBox("Do You Want ORIGINAL Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Vendor") = MsgBoxResult.Yes Then
            PrnHead = "ORIGINAL"
            TotAmountB = 0 : TotPiecesB = 0 : AmountB = 0 : TaxB = 0 : TotQty = 0 : TotWt = 0 : TotMc = 0 : TotPureWt = 0
            PrnLine = 1 : PrintedLine = 0 : PresentLine = 0
            SKPrintB.Print()
        End If
    End Sub
    Private Sub RecPrint()
        Dim K As Integer
        Dim SnoHead(10) As String
        With MsfReport
            K = 0
            ' The report goes to EstPrint.txt as plain lines, overwriting the previous file, and
            ' is then sent to the printer by the batch file below.
            FileOpen(1, SKCurDir & "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE REPORT" & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, "Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "  -  " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
            PrintLine(1, "----------------------------------------------")
            ' Both layouts are 44 characters wide: 20+10+14 without amounts, and 13+9+11+11 with
            ' amounts.
            For K = 0 To .Rows.Count - 1
                ' A row with Sno 4 gets a rule above it as well as below it.
                If Val(.Item(K, "Sno") & "") = 4 Then PrintLine(1, "----------------------------------------------")
                If ChkAmount.Checked = False Then
                    ' Details and BillNos are joined with "/" unless they are equal or BillNos is
                    ' blank. For example, "Gold" and "12" give "Gold/12", padded or cut to the
                    ' column width.
                    If Trim(.Item(K, "Details") & "") <> Trim(.Item(K, "BillNos") & "") Then
                        SnoHead(0) = LSet(Trim(.Item(K, "Details") & "") & IIf(Trim(.Item(K, "BillNos") & "") = "", "", "/" & Trim(.Item(K, "BillNos") & "")), 20)
                    Else
                        SnoHead(0) = LSet(Trim(.Item(K, "Details") & ""), 20)
                    End If
                    SnoHead(1) = RSet(Trim(.Item(K, "Qty") & ""), 10)
                    SnoHead(2) = RSet(Trim(.Item(K, "Weight") & ""), 14)
                    PrintLine(1, SnoHead(0) & SnoHead(1) & SnoHead(2))
                Else
                    If Trim(.Item(K, "Details") & "") <> Trim(.Item(K, "BillNos") & "") Then
                        SnoHead(0) = LSet(Trim(.Item(K, "Details") & "") & IIf(Trim(.Item(K, "BillNos") & "") = "", "", "/" & Trim(.Item(K, "BillNos") & "")), 13)
                    Else
                        SnoHead(0) = LSet(Trim(.Item(K, "Details") & ""), 13)
                    End If
                    SnoHead(1) = RSet(Trim(.Item(K, "Qty") & ""), 9)
                    SnoHead(2) = RSet(Trim(.Item(K, "Weight") & ""), 11)
                    SnoHead(3) = RSet(Trim(.Item(K, "Amounts") & ""), 11)
                    PrintLine(1, SnoHead(0) & SnoHead(1) & SnoHead(2) & SnoHead(3))
                End If
                ' A rule follows rows with Sno 0, 1, 4 or 5, and also rows whose Rno is 999.
                If Val(.Item(K, "Sno") & "") = 0 Or Val(.Item(K, "Sno") & "") = 1 Or Val(.Item(K, "Sno") & "") = 4 Or Val(.Item(K, "Sno") & "") = 5 Then
                    PrintLine(1, "----------------------------------------------")
                ElseIf Val(.Item(K, "Rno") & "") = 999 Then
                    PrintLine(1, "----------------------------------------------")
                End If
            Next
            PrintLine(1, "")
            PrintLine(1, "")

            ' Only these company codes get the extra escape-sequence lines at the end of the
            ' report.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
                PrintLine(1, Chr(27) & "i")
            End If
            FileClose(1)
            ' The batch file is written only if it is missing, and an existing one is reused as it
            ' is. It copies EstPrint.txt to the PRN device.
            If Dir(SKCurDir & "\EstimatePrint.Bat") = "" Then
                FileOpen(1, SKCurDir & "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\EstPrint.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch file and returns without waiting for printing to finish.
            Shell("""" & SKCurDir & "\EstimatePrint.Bat""")
        End With
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves focus to the to-date picker, so the range can be entered from the keyboard.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter then moves to CmdView, which finishes the date-entry sequence.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub
End Class
