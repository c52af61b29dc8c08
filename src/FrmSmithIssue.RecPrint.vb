Imports System.Data.SqlClient
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form
    Private Sub RecPrint()
        ' Any error before Exit Sub skips the batch file, so nothing is sent to the printer.
        On Error GoTo ErrHand
        Dim BillNo As Double, RefNo As Double
        Dim PrnRead As SqlDataReader, PBondNo As String
        Dim PrnCmd As SqlCommand, OpenBal As Double, CmpName As String
        Dim TypeStr(5) As String, PMetal As String, CmdStr As String
        Dim AsVal As Double
        OpenBal = 0
        Dim PrnCnt As Double
        Dim DupCustCode As Double, DupBillNo As Double, selqty As Double, selwt As Double, dupkarat As Double, dupPurewt As Double, dupdate As Date, dupphone As String, duptype As String
        ' If the file has fewer than five lines, the date stays at the 1900 default and the
        ' queries find nothing.
        dupkarat = 0 : duptype = "" : dupphone = "" : dupdate = "01/Jan/1900" : DupCustCode = 0 : DupBillNo = 0 : selqty = 0 : selwt = 0 : dupPurewt = 0
        ' File number 1 is reused for this input, the print file and the batch file, so each must
        ' be closed before the next FileOpen.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim Cnt As Integer
        Cnt = 0
        Dim dupcomp As String
        dupcomp = ""
        Do While Not EOF(1)
            Cnt = Cnt + 1
            ap = LineInput(1)
            If Cnt = 1 Then
                RefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 2 Then
                BillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 3 Then
                PBondNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 4 Then
                dupcomp = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cnt = 5 Then
                Dim dupdate1 As Date
                dupdate1 = Mid(ap, InStr(1, ap, ":") + 1)
                ' Formatting to a string and assigning it back to a Date drops the time part. The
                ' rdate='...' matches below rely on this.
                dupdate = dupdate1.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        Dim TmpLevel1 As Double, tmpstr As String
        TmpLevel1 = 0
        OpeWt = 0 : OpeAmt = 0
        tmpstr = "DPurchase"
        CmdStr = "select Top 1 MetalType,UpTime,CusCode,BType"
        CmdStr = CmdStr & " from " & tmpstr & " S  with (nolock) where Flag='D'"
        ' Quotes in yearcontrol are doubled so the value stays inside its SQL literal. The numbers
        ' pass through Val.
        CmdStr = CmdStr & " and refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(dupcomp), "'", "''") & "'"
        ' All queries use the same dd/MMM/yyyy date text, so the header, the item lines and the
        ' balance cut-off refer to one day.
        CmdStr = CmdStr & " and isnull(de,'')<>'Y' and rdate='" & dupdate.ToString("dd/MMM/yyyy") & "' "
        PrnRead = SKDATA(CmdStr, TranCon)
        If PrnRead.Read = True Then
            PrnMetalType = UCase(Trim(PrnRead.Item("MetalType") & ""))
            PrnBtype = UCase(Trim(PrnRead.Item("BType") & ""))
            UpTime = Format(PrnRead.Item("UpTime"), "hh:mm:ss  tt")
            TmpLevel1 = Val(PrnRead.Item("CusCode") & "")
        End If
        ' With cuspurity at 1, the issue-side division only rounds to 3 places. For example, an
        ' issued PureWeight of 10.4567 counts as -10.457.
        cuspurity = 1
        ' Opening balance is the sum of every row of this UNION: purchases before the voucher
        ' date, purchases on that date with a lower refno, the same two cuts of Collection, and
        ' OpeningBal. The voucher itself and later vouchers are left out.
        CmdStr = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(cuspurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) END)    else 0 End) Weight from DPurchase where  isnull(de,'')<>'Y' and cuscode=" & Val(TmpLevel1)
        CmdStr = CmdStr & " and isnull(de,'')<>'Y' and rdate<'" & dupdate.ToString("dd/MMM/yyyy") & "'"
        CmdStr = CmdStr & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(cuspurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) END)    else 0 End) Weight from DPurchase where  isnull(de,'')<>'Y' and cuscode=" & Val(TmpLevel1)
        CmdStr = CmdStr & " and refno<" & Val(RefNo) & " and isnull(de,'')<>'Y' and rdate='" & dupdate.ToString("dd/MMM/yyyy") & "'"
        CmdStr = CmdStr & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,0 Weight from Collection where  isnull(de,'')<>'Y' and cuscode=" & Val(TmpLevel1)
        CmdStr = CmdStr & " and isnull(de,'')<>'Y' and rdate<'" & dupdate.ToString("dd/MMM/yyyy") & "'"
        CmdStr = CmdStr & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,0 Weight from Collection where  isnull(de,'')<>'Y' and cuscode=" & Val(TmpLevel1)
        CmdStr = CmdStr & " and refno<" & Val(RefNo) & " and isnull(de,'')<>'Y' and rdate='" & dupdate.ToString("dd/MMM/yyyy") & "'"
        CmdStr = CmdStr & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight from OpeningBal where  isnull(de,'')<>'Y' and cuscode=" & Val(TmpLevel1)
        ' Group By applies only to the OpeningBal branch. It can return one row per metal, and the
        ' loop below adds every row whatever its metal.
        CmdStr = CmdStr & " Group By Metal "
        PrnRead = SKDATA(CmdStr, TranCon)
        ' Each row is rounded to 3 decimals for weight and 2 for amount before it is added. A
        ' branch with no rows returns NULL, which becomes "" and then Val 0.
        Do While PrnRead.Read = True
            OpeWt = Format(Val(OpeWt) + Val(Format(Val(PrnRead.Item("Weight") & ""), "0.000")), "0.000")
            OpeAmt = Format(Val(OpeAmt) + Val(Format(Val(PrnRead.Item("Amount") & ""), "0.00")), "0.00")
        Loop

        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        ' The header is chosen by compcode. Codes not listed get the full address header, with a
        ' title taken from the metal type and BType.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" _
            Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
            CmpName = "GOLDLEAF ORNAMENTS"
            PrintLine(1, Chr(27) & "! " & Space(4) & CmpName & Chr(27) & "!" & Chr(2))
            CmpName = "------------------------------------------"
            PrintLine(1, Chr(15) & CmpName)
            CmpName = "ISSUE VOUCHER"
            ' Centring assumes 21 characters at this print size. "ISSUE VOUCHER" is 13 long, so it
            ' gets (21-13)/2 = 4 spaces. Text longer than 21 gives a negative count, Space raises
            ' an error, and control goes to ErrHand.
            PrintLine(1, Chr(27) & "! " & Space(CInt(Format((21 - Len(Trim(CmpName))) / 2, "0"))) & Trim(CmpName) & Chr(27) & "!" & Chr(2))
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRE0" Then
            CmpName = "KRNT"
            PrintLine(1, Chr(27) & "! " & Space(CInt(Format((21 - Len(Trim(CmpName))) / 2, "0"))) & CmpName & Chr(27) & "!" & Chr(2))
            CmpName = "------------------------------------------"
            PrintLine(1, Chr(15) & CmpName)
            CmpName = "ISSUE VOUCHER"
            PrintLine(1, Chr(27) & "! " & Space(CInt(Format((21 - Len(Trim(CmpName))) / 2, "0"))) & Trim(CmpName) & Chr(27) & "!" & Chr(2))
        ElseIf UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            CmpName = "BRIGHTSTONE GOLD HOUSE"
            PrintLine(1, Chr(27) & "! " & Space(Math.Max(0, CInt(Format((21 - Len(Trim(CmpName))) / 2, "0")))) & CmpName & Chr(27) & "!" & Chr(2))
            CmpName = "------------------------------------------"
            PrintLine(1, Chr(15) & CmpName)
            CmpName = "ISSUE VOUCHER"
            PrintLine(1, Chr(27) & "! " & Space(CInt(Format((21 - Len(Trim(CmpName))) / 2, "0"))) & Trim(CmpName) & Chr(27) & "!" & Chr(2))
        Else
            CmpName = Space(24) & "SRI"
            PrintLine(1, Chr(27) & "j" & Chr(180))
            PrintLine(1, Chr(27) & "j" & Chr(90))
            PrintLine(1, Chr(18) & CmpName)
            CmpName = "       LOTUS ORNAMENTS"
            PrintLine(1, Chr(14) & CmpName)
            CmpName = Space(11) & "12/4, Sample Street, Market Road, Sample City - 600 000."
            PrintLine(1, Chr(15) & CmpName)
            CmpName = "Ph - 0000 - 0000000, Email : shop@mail.example"
            PrintLine(1, Chr(18) & CmpName)
            CmpName = "-------------------------------------------------------------------------------------"
            PrintLine(1, Chr(15) & CmpName)
            If PrnMetalType = "M" Then
                CmpName = Space(14) & "SUPPLIER ISSUE"
            ElseIf UCase(Trim(PrnBtype)) = "J" Then
                CmpName = Space(16) & "JEWEL ISSUE"
            Else
                CmpName = Space(14) & "PURCHASE RETURN"
            End If
            PrintLine(1, Chr(14) & CmpName)
        End If
        Dim PrnBilFlt As Boolean, PrnCustCode As Double, PrnCode As String, PBillNo As Double, PrnCustName As String
        PrnBilFlt = True : PrnCustCode = 0 : PrnCode = "" : PBillNo = 0
        tmpstr = "DPurchase"
        CmdStr = "Select top 1 c.cuscode,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone"
        CmdStr = CmdStr & ",c.WholeSaleRate"
        ' The party is the cuscode of the first matching voucher row. If there is none, the
        ' address block is skipped, but the rule and the date line still print.
        CmdStr = CmdStr & ",(Select top 1 DealerSeal from " & TRANDB & ".Dbo.AcheadMaster where cuscode=c.cuscode and isnull(de,'')<>'Y') DealerSeal from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & tmpstr & " S with (nolock) where Flag='D' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(dupcomp), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & dupdate.ToString("dd/MMM/yyyy") & "') "
        PrnRead = SKDATA(CmdStr, MainCon)
        If PrnRead.Read = True Then
            CmpName = "------------------------------------------"
            PrintLine(1, CmpName)
            If Trim(PrnRead.Item("cuscode") & "") <> "" Then
                PrnCustCode = Val(Trim(PrnRead.Item("cuscode") & "")) : PrnCode = PrnCustCode
            End If
            ' The name is cut to 21 characters, the same width the centred headers use.
            CmpName = Mid(Trim(PrnRead.Item("cusname") & ""), 1, 21)
            If Trim(CmpName) <> "" Then
                PrintLine(1, Chr(27) & "! " & Trim(CmpName) & Chr(27) & "!" & Chr(2))
            End If
            PrnCustName = Trim(PrnRead.Item("cusname") & "")
            CmpName = Trim(PrnRead.Item("doorno") & "" & " " & PrnRead.Item("add1") & "")
            ' Padding to 42 matches the width of the dashed rule.
            If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
            CmpName = Trim(PrnRead.Item("add2") & "")
            If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
            CmpName = Trim(PrnRead.Item("add3") & "")
            If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
            CmpName = Trim(PrnRead.Item("area") & "")
            If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
            If Trim(PrnRead.Item("city") & "") <> "" Then
                CmpName = Trim(PrnRead.Item("city") & "" & IIf(Trim(PrnRead.Item("pincode") & "") = "", "", "-") & PrnRead.Item("pincode") & "")
                If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
            End If
            CmpName = Trim(PrnRead.Item("phone") & " " & PrnRead.Item("cell") & "")
            If Trim(CmpName) <> "" Then PrintLine(1, LSet(CmpName, 42))
        End If
        PrnRead.Close()
        CmpName = "------------------------------------------"
        PrintLine(1, CmpName)
        ' 20 + 22 = 42, so the date and bill number fill one ruled line.
        TypeStr(0) = LSet("Date : " & Format(dupdate, "dd/MMM/yyyy"), 20)
        TypeStr(1) = RSet("Billno: " & Trim(BillNo), 22)
        PrintLine(1, TypeStr(0) & TypeStr(1))
        CmpName = "------------------------------------------"
        PrintLine(1, CmpName)
        CmpName = "Description         Weight Purity  Pure.Wt"
        PrintLine(1, CmpName)
        CmpName = "------------------------------------------"
        PrintLine(1, CmpName)
        Dim pureweight As Double
        pureweight = 0
        PMetal = "Z"
        AsVal = 0
        ' Lines print in intlineset, then Rno order.
        CmdStr = "select (Select Top 1 SubProname  from " & MAINDB & ".Dbo.SubProduct  with (nolock) where subcode=S.SubCode) PName,(select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=S.SizeCode) SizeName,* from " & tmpstr & " S  with (nolock) where flag='D' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(dupcomp), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dupdate.ToString("dd/MMM/yyyy") & "' order by intlineset,Rno"
        PrnCmd = New SqlCommand(CmdStr, TranCon)
        ' Closing and reopening TranCon lets ExecuteReader start on a connection in a known open
        ' state. Any reader still open on it ends with the close.
        If PrnCmd.Connection.State <> ConnectionState.Closed Then PrnCmd.Connection.Close()
        PrnCmd.Connection.Open()
        PrnRead = PrnCmd.ExecuteReader
        Cnt = 9
        PrnCnt = 0
        Dim Remark As String
        Remark = ""
        Dim balwt As Double
        balwt = 0 : TotWt = 0 : TotLessWt = 0 : TotStnWt = 0 : TotNetWt = 0 : TotWastage = 0 : TotConWt = 0 : TotQty = 0 : TotPureWt = 0
        Do While PrnRead.Read = True
            PrnCnt = PrnCnt + 1
            Cnt = Cnt + 1
            CmpName = "Sno Description        Qty  Weight  DupQty LessWt StnWt   NetWt   Purity  PureWt  "
            If PrnMetalType = "M" Then
                ' Column widths 11+1+5+1+8+1+6+1+8 = 42 match the rule and the total line.
                CmpName = LSet(IIf((PrnRead.Item("PName") & "") = "", "", PrnRead.Item("PName")), 11)
                CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Pieces") & "") = 0, "", Val(PrnRead.Item("Pieces") & "")), 5)
                CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Weight") & "") = 0, "", Format(Val(PrnRead.Item("Weight") & ""), "0.000")), 8)
                CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Purity") & "") = 0, "", Format(Val(PrnRead.Item("Purity") & ""), "0.00")), 6)
                CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("ConWeight") & "") = 0, "", Format(Val(PrnRead.Item("ConWeight") & ""), "0.000")), 8)
                ' The issue weight is the sum of PureWeight, the measure the opening balance is in.
                pureweight = Val(pureweight) + Val(PrnRead.Item("PureWeight") & "")
                TotQty = Val(TotQty) + Val(PrnRead.Item("Pieces") & "")
            Else
                CmpName = "Description   Qty   Weight Purity  Pure.Wt"
                ' In non-M vouchers, a row with zero weight is an amount row. Its name defaults to
                ' AMOUNT, and its Amount is added to TotQty rather than a piece count.
                If Val(PrnRead.Item("Weight") & "") = 0 Then
                    CmpName = LSet(IIf((PrnRead.Item("PName") & "") = "", "AMOUNT", PrnRead.Item("PName")), 11)
                    CmpName = CmpName & Space(1) & LSet(IIf(Val(PrnRead.Item("Amount") & "") = 0, "", Val(PrnRead.Item("Amount") & "")), 13)
                    TotQty = Val(TotQty) + Val(PrnRead.Item("Amount") & "")
                Else
                    CmpName = LSet(IIf((PrnRead.Item("PName") & "") = "", "", PrnRead.Item("PName")), 11)
                    CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Pieces") & "") = 0, "", Val(PrnRead.Item("Pieces") & "")), 5)
                    CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Weight") & "") = 0, "", Format(Val(PrnRead.Item("Weight") & ""), "0.000")), 8)
                    CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("Purity") & "") = 0, "", Format(Val(PrnRead.Item("Purity") & ""), "0.00")), 6)
                    CmpName = CmpName & Space(1) & RSet(IIf(Val(PrnRead.Item("ConWeight") & "") = 0, "", Format(Val(PrnRead.Item("ConWeight") & ""), "0.000")), 8)
                    pureweight = Val(pureweight) + Val(PrnRead.Item("PureWeight") & "")
                End If
            End If
            ' Totals take every row, including amount rows, which add 0 weight.
            TotWt = Val(TotWt) + Val(Format(Val(PrnRead.Item("Weight") & ""), "0.000"))
            TotLessWt = Val(TotLessWt) + Val(Format(Val(PrnRead.Item("LessWeight") & ""), "0.000"))
            TotStnWt = Val(TotStnWt) + Val(Format(Val(PrnRead.Item("StnWt") & ""), "0.000"))
            TotNetWt = Val(TotNetWt) + Val(Format(Val(PrnRead.Item("NetWeight") & ""), "0.000"))
            TotWastage = Val(TotWastage) + Val(Format(Val(PrnRead.Item("Wastage") & ""), "0.000"))
            TotPureWt = Val(TotPureWt) + Val(Format(Val(PrnRead.Item("PureWeight") & ""), "0.000"))
            TotConWt = Val(TotConWt) + Val(Format(Val(PrnRead.Item("ConWeight") & ""), "0.000"))
            PrintLine(1, Chr(15) & CmpName)
            ' Remarks print on their own line only when not blank.
            CmpName = LSet(IIf((PrnRead.Item("Remarks") & "") = "", "", PrnRead.Item("Remarks")), 50)
            If Trim(CmpName) <> "" Then PrintLine(1, Chr(15) & CmpName)
            CmpName = LSet(IIf((PrnRead.Item("OthRemarks") & "") = "", "", PrnRead.Item("OthRemarks")), 50)
            If Trim(CmpName) <> "" Then PrintLine(1, Chr(15) & CmpName)
        Loop
        CmpName = "------------------------------------------"
        PrintLine(1, Chr(15) & CmpName)
        If PrnMetalType = "M" Then
            CmpName = LSet("Total", 11)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotQty) = 0, "", Val(TotQty)), 5)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotWt) = 0, "", Format(Val(TotWt), "0.000")), 8)
            CmpName = CmpName & Space(1) & RSet("", 6)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotConWt) = 0, "", Format(Val(TotConWt), "0.000")), 8)
        Else
            CmpName = LSet("Total", 11)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotQty) = 0, "", Val(TotQty)), 5)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotWt) = 0, "", Format(Val(TotWt), "0.000")), 8)
            CmpName = CmpName & Space(1) & RSet("", 6)
            CmpName = CmpName & Space(1) & RSet(IIf(Val(TotConWt) = 0, "", Format(Val(TotConWt), "0.000")), 8)
        End If
        PrintLine(1, Chr(15) & CmpName)
        CmpName = "------------------------------------------"
        PrintLine(1, Chr(15) & CmpName)
        PrintLine(1, "")
        PrintLine(1, "")
        CmpName = "------------------------------------------"
        PrintLine(1, Chr(15) & CmpName)
        TypeStr(0) = LSet("Details", 14)
        TypeStr(1) = RSet("Weight", 14)
        TypeStr(2) = RSet("Amount", 14)
        PrintLine(1, TypeStr(0) & TypeStr(1) & TypeStr(2))
        CmpName = "------------------------------------------"
        PrintLine(1, Chr(15) & CmpName)
        TypeStr(0) = LSet("Opening", 14)
        TypeStr(1) = RSet(IIf(Val(OpeWt) = 0, "", Format(Val(OpeWt), "0.000")), 14)
        TypeStr(2) = RSet(IIf(Val(OpeAmt) = 0, "", Format(Val(OpeAmt), "0.00")), 14)
        PrintLine(1, TypeStr(0) & TypeStr(1) & TypeStr(2))
        TypeStr(0) = LSet("Issue", 14)
        TypeStr(1) = RSet(IIf(Val(pureweight) = 0, "", Format(Val(pureweight), "0.000")), 14)
        ' When no row carried weight, the voucher is amount-only, so the Issue amount column shows
        ' the summed amounts.
        If Val(pureweight) = 0 Then
            TypeStr(2) = RSet(IIf(Val(TotQty) = 0, "", Format(Val(TotQty), "0.00")), 14)
        Else
            TypeStr(2) = RSet("", 14)
        End If
        PrintLine(1, TypeStr(0) & TypeStr(1) & TypeStr(2))
        TypeStr(0) = LSet("Balance", 14)
        ' Balance weight is opening minus issue, both pure. For example, 50.000 opening and items
        ' of 12.500 and 7.500 pure give 30.000.
        TypeStr(1) = RSet(Format(Val(OpeWt) - Val(pureweight), "0.000"), 14)
        ' For an amount-only voucher, the balance amount is opening minus amounts, for example
        ' 10000 - 2500 = 7500.00. Otherwise the opening amount is carried over unchanged.
        If Val(pureweight) = 0 Then
            TypeStr(2) = RSet(Format(Val(OpeAmt) - Val(TotQty), "0.00"), 14)
        Else
            TypeStr(2) = RSet(IIf(Val(OpeAmt) = 0, "", Format(Val(OpeAmt), "0.00")), 14)
        End If
        PrintLine(1, TypeStr(0) & TypeStr(1) & TypeStr(2))
        CmpName = "------------------------------------------"
        PrintLine(1, Chr(15) & CmpName)
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        FileClose(1)
        ' The batch file is written only when it is missing, so an existing one is run as it
        ' stands.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' "type ... >Prn" copies the text file to the PRN device.
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Wait is False, so Shell returns before printing finishes.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus, False)
        Exit Sub
ErrHand:
        MsgBox(Err.Description)
        SKFileClose(1)
        Err.Description = ""
    End Sub

End Class
