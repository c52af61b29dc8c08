' Prints a receipt voucher for one stored purchase voucher. It first reads the voucher's issue
' number, receipt number, a code, the year and the date from a parameter text file. It then
' queries the database for the voucher header, the customer's opening amount and weight, the
' customer's address and the voucher lines. Everything is written with printer control characters
' to SupSales.txt, and a batch file copies that file to the printer. File number 1 is reused for
' the parameter file, the output file and the batch file, so each FileOpen depends on the
' FileClose before it. Form-level fields such as OpeWt, OpeAmt, PrnMetalType and the Tot totals
' carry values between the steps.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any runtime error jumps to ErrHand, which shows the message and closes file 1, so a failure
    ''' part-way leaves a partly written SupSales.txt that is not printed.
    ''' </summary>
    Private Sub RecPrint()
        Dim CurIssno As Double, CurRecno As Double
        Dim CurDate As Date
        On Error GoTo ErrHand
        Dim AA As Double
        Dim SSQL As String, SSQL1 As String
        Dim XPrint As Boolean
        Dim Ccode As String
        Dim cnt As Integer
        ' Each of the first five lines is read as "label:value", and the value is taken after the
        ' first colon; for example "Issue:125" gives 125. A line without a colon makes InStr
        ' return 0, so the whole line is taken. Missing lines leave the defaults: 0, an empty
        ' string or the default date.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        cnt = 0
        Dim ccyear As String = ""
        Dim LDate As Date
        While Not EOF(1)                   ' Loop until end of file.
            cnt = cnt + 1
            conset.ap = LineInput(1)
            If cnt = 1 Then
                ' The string is converted to Double implicitly, so non-numeric text raises an
                ' error and goes to ErrHand.
                CurIssno = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 2 Then
                CurRecno = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 3 Then
                Ccode = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 4 Then
                ccyear = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf cnt = 5 Then
                LDate = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
                ' Formatting LDate as dd/MMM/yyyy and converting it back drops any time part, so
                ' CurDate holds only the day used in every date filter below.
                CurDate = LDate.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)
        Dim SelCuscode As Double
        ' If the header query finds no row, SelCuscode stays 0 and the opening-balance queries run
        ' for customer code 0.
        SelCuscode = 0

        ' OpeWt and OpeAmt are reset here because the loop further down only adds to them.
        OpeWt = 0 : OpeAmt = 0
        Dim SSqlTble As String
        SSqlTble = "DPurchase"
        ' Selects the voucher header: Flag 'D', matching refno, RecIssNo, year and date, and rows
        ' not marked de='Y'. Single quotes in the year are doubled so they stay inside the SQL
        ' literal.
        SSQL1 = "select Top 1 MetalType,UpTime,CusCode,BType from " & SSqlTble & " S  with (nolock) where Flag='D' and refno=" & Val(CurIssno) & " and RecIssNo=" & Val(CurRecno) & " and yearcontrol='" & Replace(Trim(ccyear), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & CurDate.ToString("dd/MMM/yyyy") & "' "
        Dim DR_GTemp As SqlDataReader


        DR_GTemp = SKDATA(SSQL1, TranCon)
        If DR_GTemp.Read Then
            PrnMetalType = UCase$(Trim$(DR_GTemp!MetalType & ""))
            PrnBtype = UCase$(Trim$(DR_GTemp!BType & ""))
            ' UpTime is formatted as 12-hour time with an AM/PM marker.
            UpTime = Format$(DR_GTemp!UpTime, "hh:mm:ss  tt")
            SelCuscode = Val(DR_GTemp!CusCode & "")
        End If
        ' With cuspurity set to 1, issued pure weight is divided by 1, so it is unchanged apart
        ' from rounding to three decimals.
        cuspurity = 1
        ' The opening balance is a union of five parts. They are DPurchase rows before the date,
        ' DPurchase rows on the date with a lower refno, the same two windows in Collection
        ' (amount only, weight 0), and OpeningBal. For ConvertString empty or 'WC', receipts add
        ' to the amount and issues subtract; for 'WR' the sign is reversed. Weight counts only for
        ' 'WC', 'WR' and 'CW', and any other ConvertString adds 0.
        SSQL1 = "select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(cuspurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) END)    else 0 End) Weight from DPurchase where  isnull(de,'')<>'Y' and cuscode=" & Val(SelCuscode)
        SSQL1 = SSQL1 & " and isnull(de,'')<>'Y' and rdate<'" & CurDate.ToString("dd/MMM/yyyy") & "'"
        SSQL1 = SSQL1 & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,Sum(case isnull(ConvertString,'') when 'WC' then (case when RecIss='R' then isnull(Pureweight,0) else -round(isnull(Pureweight,0)/" & Val(cuspurity) & ",3) end) when 'WR' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) end) when 'CW' then (case when RecIss='R' then isnull(PureWeight,0) else -round(isnull(PureWeight,0)/" & Val(cuspurity) & ",3) END)    else 0 End) Weight from DPurchase where  isnull(de,'')<>'Y' and cuscode=" & Val(SelCuscode)
        ' Same-day vouchers count only with a lower refno. When printing refno 125, a row of that
        ' date with refno 120 is included, but 125 itself and 130 are not.
        SSQL1 = SSQL1 & " and refno<" & Val(CurIssno) & " and isnull(de,'')<>'Y' and rdate='" & CurDate.ToString("dd/MMM/yyyy") & "'"
        SSQL1 = SSQL1 & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,0 Weight from Collection where  isnull(de,'')<>'Y' and cuscode=" & Val(SelCuscode)
        SSQL1 = SSQL1 & " and isnull(de,'')<>'Y' and rdate<'" & CurDate.ToString("dd/MMM/yyyy") & "'"
        SSQL1 = SSQL1 & " union all select Sum(case isnull(ConvertString,'') when '' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WR' then (case when RecIss='I' then isnull(Amount,0) else -isnull(Amount,0) end) when 'WC' then (case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) else 0 End) Amount,0 Weight from Collection where  isnull(de,'')<>'Y' and cuscode=" & Val(SelCuscode)
        SSQL1 = SSQL1 & " and refno<" & Val(CurIssno) & " and isnull(de,'')<>'Y' and rdate='" & CurDate.ToString("dd/MMM/yyyy") & "'"
        SSQL1 = SSQL1 & " union all select Sum(case when RecIss='R' then isnull(Amount,0) else -isnull(Amount,0) end) Amount,Sum(case when RecIss='R' then isnull(Pureweight,0) else -isnull(Pureweight,0) end) Weight from OpeningBal where  isnull(de,'')<>'Y' and cuscode=" & Val(SelCuscode)
        ' In SQL, this GROUP BY belongs only to the last SELECT of the union, so OpeningBal
        ' returns one row per Metal while each other part returns one summed row.
        SSQL1 = SSQL1 & " Group By Metal "
        DR_GTemp = SKDATA(SSQL1, TranCon)
        Do While DR_GTemp.Read
            ' Each row is rounded before adding: weight to three decimals, amount to two. The
            ' running total is stored as a formatted string; for example, rows of 10.1234 and -2.5
            ' give "10.123" and then "7.623". A NULL sum becomes "" and Val turns it into 0.
            OpeWt = Format$(Val(OpeWt) + Val(Format$(Val(DR_GTemp!Weight & ""), "0.000")), "0.000")
            OpeAmt = Format$(Val(OpeAmt) + Val(Format$(Val(DR_GTemp!Amount & ""), "0.00")), "0.00")
        Loop
        ' Output mode recreates SupSales.txt, so each run replaces the previous voucher text.
        FileOpen(1, conset.SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        ' The listed company codes get a short three-line header. Every other code gets the full
        ' shop header with a title chosen from the metal and bill type.
        If UCase$(Trim$(compcode)) = "AEJ12" Or UCase$(Trim$(compcode)) = "SRRG0" Or UCase$(Trim$(compcode)) = "MMMMM" Or UCase$(Trim$(compcode)) = "IIIII" Or UCase$(Trim$(compcode)) = "RRRRR" Or UCase$(Trim$(compcode)) = "JJJJJ" Or UCase$(Trim$(compcode)) = "NNNNN" Or UCase$(Trim$(compcode)) = "SRRQ0" Then
            SSQL1 = "SAMPLE TRADERS"
            PrintLine(1, Chr(27) & "! " & Space(4) & SSQL1 & Chr(27) & "!" & Chr(2))
            SSQL1 = "------------------------------------------"
            PrintLine(1, Chr(15) & SSQL1)
            SSQL1 = "RECEIPT VOUCHER"
            ' The title is centred in 21 columns: "RECEIPT VOUCHER" is 15 characters, so (21-15)/2
            ' = 3 leading spaces.
            PrintLine(1, Chr(27) & "! " & Space(Format((21 - Len(Trim(SSQL1))) / 2, "0")) & Trim(SSQL1) & Chr(27) & "!" & Chr(2))

        Else

            SSQL1 = Space(24) & "SRI"
            PrintLine(1, Chr(27) & "j" & Chr(180))
            PrintLine(1, Chr(27) & "jZ")
            PrintLine(1, Chr(18) & SSQL1)
            SSQL1 = "       SAMPLE GOLD HOUSE"
            PrintLine(1, Chr(14) & SSQL1)
            SSQL1 = Space(11) & "1/100, Sample Street, Main Market Road, Sample City - 600 001."
            PrintLine(1, Chr(15) & SSQL1)
            SSQL1 = "Ph - 0000 - 0000000, Email : info@shop.example"
            PrintLine(1, Chr(18) & SSQL1)
            SSQL1 = "-------------------------------------------------------------------------------------"
            PrintLine(1, Chr(15) & SSQL1)
            ' The title depends on the header: metal type "M" prints SUPPLIER ISSUE, else bill
            ' type "J" prints JEWEL ISSUE, else PURCHASE RETURN.
            If PrnMetalType = "M" Then
                SSQL1 = Space(14) & "SUPPLIER ISSUE"
            Else
                If UCase(Trim(PrnBtype)) = "J" Then
                    SSQL1 = Space(16) & "JEWEL ISSUE"
                Else
                    SSQL1 = Space(14) & "PURCHASE RETURN"
                End If
            End If
            PrintLine(1, Chr(14) & SSQL1)

        End If

        XPrint = True
        ' SelCuscode is cleared so that it is set only from the customer row below, and only when
        ' that row has a non-blank cuscode.
        SelCuscode = 0
        Dim PrnCusCode As Double = 0, SelCustName As String = ""
        SSqlTble = "DPurchase"
        ' The customer is found on MainCon through the same voucher criteria applied to the
        ' DPurchase table in TRANDB. DealerSeal is fetched by a subquery but is not printed.
        SSQL = "Select top 1 c.cuscode,c.cusname,c.doorno,c.add1,c.add2,c.add3,c.area,c.city,c.pincode,c.cell,c.phone,c.WholeSaleRate,(Select top 1 DealerSeal from " & TRANDB & ".Dbo.AcheadMaster where cuscode=c.cuscode and isnull(de,'')<>'Y') DealerSeal from customer C  with (nolock) where cuscode =(select top 1 cuscode from " & TRANDB & ".Dbo." & SSqlTble & " S with (nolock) where Flag='D' and refno=" & Val(CurIssno) & " and RecIssNo=" & Val(CurRecno) & " and yearcontrol='" & Replace(Trim(ccyear), "'", "''") & "' and isnull(s.de,'')<>'Y' and rdate='" & CurDate.ToString("dd/MMM/yyyy") & "') "
        DR_GTemp = SKDATA(SSQL, MainCon)
        If DR_GTemp.Read Then
            SSQL = "------------------------------------------"
            PrintLine(1, SSQL)
            If Trim$(DR_GTemp!cuscode & "") <> "" Then SelCuscode = Val(Trim$(DR_GTemp!cuscode & "")) : PrnCusCode = SelCuscode
            ' The name is cut to 21 characters because it prints in an enlarged mode. The address
            ' lines are padded to 42 columns, the width of the dashed rules.
            SSQL = Mid$(Trim$(DR_GTemp!cusname & ""), 1, 21)
            If Trim$(SSQL) <> "" Then PrintLine(1, Chr(27) & "! " & Trim(SSQL) & Chr(27) & "!" & Chr(2))
            SelCustName = Trim$(DR_GTemp!cusname & "")
            SSQL = Trim$(DR_GTemp!doorno & " " & DR_GTemp!add1 & "")
            If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
            SSQL = Trim$(DR_GTemp!add2 & "")
            If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
            SSQL = Trim$(DR_GTemp!add3 & "")
            If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
            SSQL = Trim$(DR_GTemp!area & "")
            If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
            If Trim$(DR_GTemp!city & "") <> "" Then
                ' The pincode is appended after a "-" only when it is not blank, and the whole
                ' line is skipped when city is blank.
                SSQL = Trim$(DR_GTemp!city & IIf(Trim$(DR_GTemp!pincode & "") = "", "", "-") & DR_GTemp!pincode & "")
                If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
            End If
            SSQL = Trim$(DR_GTemp!phone & " " & DR_GTemp!cell & "")
            If Trim$(SSQL) <> "" Then PrintLine(1, LSet(SSQL, 42))
        End If
        DR_GTemp.Close()
        SSQL = "------------------------------------------"
        PrintLine(1, SSQL)
        Dim PrnHead(5) As String
        ' The date takes 20 columns and the right-aligned bill number takes 22, which makes the
        ' 42-column width of the rules.
        PrnHead(0) = LSet("Date : " & Format$(CurDate, "dd/MMM/yyyy"), 20)
        PrnHead(1) = RSet("Billno: " & Trim$(CurRecno), 22)
        PrintLine(1, PrnHead(0) & PrnHead(1))
        SSQL = "------------------------------------------"
        PrintLine(1, SSQL)
        SSQL = "Description         Weight Purity  Pure.Wt"
        PrintLine(1, SSQL)
        SSQL = "------------------------------------------"
        PrintLine(1, SSQL)

        Dim SGFlag As String
        Dim TotCombWt As Double
        'Weight Details
        Dim LineCount As Integer = 0
        Dim PrnCount As Integer
        Dim Sno As Double = 0
        Dim LessWt As Double = 0
        Dim SelWt As Double = 0
        Dim PureWt As Double
        TotCombWt = 0
        SGFlag = "Z"
        PureWt = 0
        ' Fetches every line of the same voucher, with product and size names looked up in MAINDB.
        ' Lines are sorted by intlineset and then Rno, so they print in entry order.
        SSQL1 = "select (Select Top 1 SubProname  from " & MAINDB & ".Dbo.SubProduct  with (nolock) where subcode=S.SubCode) PName,(select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=S.SizeCode) SizeName,* from " & SSqlTble & " S  with (nolock) where flag='D' and refno=" & Val(CurIssno) & " and RecIssNo=" & Val(CurRecno) & " and yearcontrol='" & Replace(Trim(ccyear), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & CurDate.ToString("dd/MMM/yyyy") & "' order by intlineset,Rno"
        Dim cmd As SqlCommand
        cmd = New SqlCommand(SSQL1, TranCon)
        ' A connection whose State is anything but Closed is closed first, so Open never fails
        ' because the connection is already open and the reader always runs on a freshly opened
        ' connection.
        If cmd.Connection.State Then cmd.Connection.Close()
        cmd.Connection.Open()
        DR_GTemp = cmd.ExecuteReader
        LineCount = 9
        PrnCount = 0
        Dim SubCode As String = ""
        AA = 0.0
        ' These running totals are form-level fields and must be cleared before the loop adds to
        ' them.
        TotWt = 0 : TotLessWt = 0 : TotStnWt = 0
        TotNetWt = 0
        TotWastage = 0
        TotConWt = 0 : TotQty = 0 : TotPureWt = 0
        Do While DR_GTemp.Read
            Sno += 1
            LineCount = LineCount + 1
            SSQL = "Sno Description        Qty  Weight  DupQty LessWt StnWt   NetWt   Purity  PureWt  "
            If PrnMetalType = "M" Then
                ' A weighted line uses name 11, pieces 5, weight 8, purity 6 and pure weight 8,
                ' with single spaces between them: 11+1+5+1+8+1+6+1+8 = 42 columns.
                SSQL = LSet(IIf(DR_GTemp!PName & "" = "", "", DR_GTemp!PName), 11)
                SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Pieces & "") = 0, "", Val(DR_GTemp!Pieces & "")), 5)
                SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Weight & "") = 0, "", Format$(Val(DR_GTemp!Weight & ""), "0.000")), 8)
                SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Purity & "") = 0, "", Format$(Val(DR_GTemp!Purity & ""), "0.00")), 6)
                SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!ConWeight & "") = 0, "", Format$(Val(DR_GTemp!ConWeight & ""), "0.000")), 8)
                ' SelWt sums the ConWeight printed in the last column, and it later becomes the
                ' Receipt weight.
                SelWt = SelWt + Val(DR_GTemp!ConWeight & "")
            Else
                SSQL = "Description   Qty   Weight Purity  Pure.Wt"

                ' On a non-"M" voucher, a line with zero weight is an amount line: the name
                ' defaults to AMOUNT and the amount is left-aligned in 13 columns. The amount is
                ' added to TotQty, so TotQty holds money from these lines, not pieces.
                If Val(DR_GTemp!Weight & "") = 0 Then
                    SSQL = LSet(IIf(DR_GTemp!PName & "" = "", "AMOUNT", DR_GTemp!PName), 11)
                    SSQL = SSQL & Space(1) & LSet(IIf(Val(DR_GTemp!Amount & "") = 0, "", Val(DR_GTemp!Amount & "")), 13)
                    TotQty = Val(TotQty) + Val(DR_GTemp!Amount & "")
                Else
                    SSQL = LSet(IIf(DR_GTemp!PName & "" = "", "", DR_GTemp!PName), 11)
                    SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Pieces & "") = 0, "", Val(DR_GTemp!Pieces & "")), 5)
                    SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Weight & "") = 0, "", Format$(Val(DR_GTemp!Weight & ""), "0.000")), 8)
                    SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!Purity & "") = 0, "", Format$(Val(DR_GTemp!Purity & ""), "0.00")), 6)
                    SSQL = SSQL & Space(1) & RSet(IIf(Val(DR_GTemp!ConWeight & "") = 0, "", Format$(Val(DR_GTemp!ConWeight & ""), "0.000")), 8)
                    SelWt = SelWt + Val(DR_GTemp!ConWeight & "")
                End If
            End If
            ' Every line adds to all totals whichever branch printed it, and each value is rounded
            ' to three decimals first.
            TotWt = Val(TotWt) + Val(Format$(Val(DR_GTemp!Weight & ""), "0.000"))
            TotLessWt = Val(TotLessWt) + Val(Format$(Val(DR_GTemp!LessWeight & ""), "0.000"))
            TotStnWt = Val(TotStnWt) + Val(Format$(Val(DR_GTemp!StnWt & ""), "0.000"))
            TotNetWt = Val(TotNetWt) + Val(Format$(Val(DR_GTemp!NetWeight & ""), "0.000"))
            TotWastage = Val(TotWastage) + Val(Format$(Val(DR_GTemp!Wastage & ""), "0.000"))
            TotPureWt = Val(TotPureWt) + Val(Format$(Val(DR_GTemp!PureWeight & ""), "0.000"))
            TotConWt = Val(TotConWt) + Val(Format$(Val(DR_GTemp!ConWeight & ""), "0.000"))
            PrintLine(1, Chr(15) & SSQL)

            ' Remarks and other remarks each print on their own line, padded to 50 columns, and
            ' only when they are not blank.
            SSQL = LSet(IIf(DR_GTemp!Remarks & "" = "", "", DR_GTemp!Remarks), 50)
            If Trim(SSQL) <> "" Then PrintLine(1, Chr(15) & SSQL)

            SSQL = LSet(IIf(DR_GTemp!OthRemarks & "" = "", "", DR_GTemp!OthRemarks), 50)
            If Trim(SSQL) <> "" Then PrintLine(1, Chr(15) & SSQL)

        Loop
        DR_GTemp.Close()
        SSQL = "------------------------------------------"
        PrintLine(1, Chr(15) & SSQL)

        ' The Total row uses the same 42-column layout. Its Qty column shows TotQty, which only
        ' amount-only lines add to, and its purity column is left blank.
        If PrnMetalType = "M" Then
            SSQL = LSet("Total", 11)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotQty) = 0, "", Val(TotQty)), 5)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotWt) = 0, "", Format$(Val(TotWt), "0.000")), 8)
            SSQL = SSQL & Space(1) & RSet("", 6)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotConWt) = 0, "", Format$(Val(TotConWt), "0.000")), 8)
        Else
            SSQL = LSet("Total", 11)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotQty) = 0, "", Val(TotQty)), 5)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotWt) = 0, "", Format$(Val(TotWt), "0.000")), 8)
            SSQL = SSQL & Space(1) & RSet("", 6)
            SSQL = SSQL & Space(1) & RSet(IIf(Val(TotConWt) = 0, "", Format$(Val(TotConWt), "0.000")), 8)
        End If
        PrintLine(1, Chr(15) & SSQL)
        SSQL = "------------------------------------------"
        PrintLine(1, Chr(15) & SSQL)
        PrintLine(1, "")
        PrintLine(1, "")
        SSQL = "------------------------------------------"
        PrintLine(1, Chr(15) & SSQL)
        PrnHead(0) = LSet("Details", 14)
        PrnHead(1) = RSet("Weight", 14)
        PrnHead(2) = RSet("Amount", 14)
        PrintLine(1, PrnHead(0) & PrnHead(1) & PrnHead(2))
        SSQL = "------------------------------------------"
        PrintLine(1, Chr(15) & SSQL)
        PrnHead(0) = LSet("Opening", 14)
        ' The Opening weight and amount are shown blank when zero rather than as 0.000 or 0.00.
        PrnHead(1) = RSet(IIf(Val(OpeWt) = 0, "", Format$(Val(OpeWt), "0.000")), 14)
        PrnHead(2) = RSet(IIf(Val(OpeAmt) = 0, "", Format$(Val(OpeAmt), "0.00")), 14)
        PrintLine(1, PrnHead(0) & PrnHead(1) & PrnHead(2))
        PrnHead(0) = LSet("Receipt", 14)
        PrnHead(1) = RSet(IIf(Val(SelWt) = 0, "", Format$(Val(SelWt), "0.000")), 14)
        ' If any weighted line exists (SelWt not zero), the receipt counts as weight and its
        ' amount is blank. Otherwise the amount column shows TotQty.
        If Val(SelWt) = 0 Then
            PrnHead(2) = RSet(IIf(Val(TotQty) = 0, "", Format$(Val(TotQty), "0.00")), 14)
        Else
            PrnHead(2) = RSet("", 14)
        End If

        PrintLine(1, PrnHead(0) & PrnHead(1) & PrnHead(2))
        PrnHead(0) = LSet("Balance", 14)
        ' Balance weight is Opening plus Receipt and is printed even when it is 0.000; for
        ' example, 7.623 + 2.500 gives 10.123.
        PrnHead(1) = RSet(Format$(Val(OpeWt) + Val(SelWt), "0.000"), 14)
        ' Without weight, the balance amount is OpeAmt + TotQty; for example, 500.00 + 250.00
        ' gives 750.00. With weight, the balance amount is just the opening amount.
        If Val(SelWt) = 0 Then
            PrnHead(2) = RSet(Format$(Val(OpeAmt) + Val(TotQty), "0.00"), 14)
        Else
            PrnHead(2) = RSet(IIf(Val(OpeAmt) = 0, "", Format$(Val(OpeAmt), "0.00")), 14)
        End If

        PrintLine(1, PrnHead(0) & PrnHead(1) & PrnHead(2))
        SSQL = "------------------------------------------"
        PrintLine(1, Chr(15) & SSQL)
        ' Blank lines and a final "." feed the paper past the last printed line before the closing
        ' ESC "i" sequence.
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
        ' The batch file is written only when it does not exist, so an existing SupSalPrint.Bat is
        ' reused as it is. It types SupSales.txt to the PRN device and then exits.
        If Dir$(conset.SKCurDir & "\SupSalPrint.Bat", vbNormal) = "" Then
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\SupSales.txt""" & ">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' Shell starts the batch file minimized and does not wait for it, so the method returns
        ' while printing continues.
        Shell("""" & conset.SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)

        Exit Sub
' The handler shows the error, closes file 1 and clears the description; it does not rethrow, so
' the caller sees a normal return.
ErrHand:
        MsgBox(Err.Description)
        conset.SKFileClose(1)
        Err.Description = ""
    End Sub
End Class
