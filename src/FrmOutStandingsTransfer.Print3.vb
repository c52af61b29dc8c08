' Builds a plain-text receipt for one outstanding-settlement entry and sends it to the printer.
' Print3 reads the bill number, receipt-issue number, year code and date from SupSalPrint.txt. It
' writes the company header, the customer address, the payment mode, the amount received in
' figures and words, one line per settled outstanding row, the totals and the signature lines into
' SupSales.txt, with printer escape codes. It then runs a batch file that types that file to Prn.
' File number 1 is reused for the input file, the output file and the batch file, so each must be
' closed before the next FileOpen.
Imports ADODB
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports SKWEBCAMARA
Imports CRAXDRT
Imports VB = Microsoft.VisualBasic

Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form
    Private Sub Print3()
        Dim BILLNO As Double
        Dim RECISSNO As Double
        Dim StrBillNo As String
        Dim STRRECISSNO As String
        Dim PrntStr() As String
        Dim PrintWord As String = ""
        ReDim PrntStr(10)
        Dim loopi As Integer
        Dim StrDate As Date
        Dim SearchYearCodestr As String = ""
        Dim TmpStrVar As String
        Dim TmpStrVar1 As String
        Dim CuName As String
        Dim Sql As String
        Dim PayMode As String
        Dim Cnt As Integer
        Dim grpsp As Integer
        Dim BAmount, TotAmount As Double
        Dim xReceived As Double
        Dim xBalance As Double
        Dim xDiscount As Double
        Dim Datareader As System.Data.SqlClient.SqlDataReader

        Dim SearchCuName As String = ""

        ' Only the first five lines are used, and each value is taken after the first colon; a
        ' line without a colon gives InStr 0, so Mid starts at 1 and takes the whole line, e.g.
        ' "12345" rather than "Bill:12345".
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        loopi = 0
        Do While Not EOF(1)
            loopi = loopi + 1
            ' ap is not declared here, so it is a field shared beyond this method.
            ap = LineInput(1)
            If loopi = 1 Then
                BILLNO = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf loopi = 2 Then
                RECISSNO = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf loopi = 3 Then
                SearchCuName = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf loopi = 4 Then
                ' Single quotes are doubled because this value is spliced into SQL string literals
                ' below.
                SearchYearCodestr = Replace(Mid(ap, InStr(1, ap, ":") + 1), "'", "''")
            ElseIf loopi = 5 Then
                StrDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting and parsing again keeps only the calendar day, with the time at
                ' midnight.
                StrDate = CDate(StrDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        ' FileClose takes an array of file numbers; this one-element array holding 1 is reused for
        ' every later close of file 1.
        Dim IntArrayFile(0) As Integer
        IntArrayFile(0) = 1
        FileClose(IntArrayFile)

        ' Output mode replaces any SupSales.txt left by an earlier receipt.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        '-----------------------------------------------------------------
        '           Start Print Company Address
        '-----------------------------------------------------------------
        PrintWord = Trim(COM)
        ' Names up to 20 characters are centred in 22 columns: a 10-character name gets (22-10)/2
        ' = 6 leading spaces; longer names are printed unpadded.
        If Len(PrintWord) <= 20 Then
            PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(PrintWord)) / 2) & PrintWord & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "!" & " " & PrintWord & Chr(27) & "!" & Chr(1))
        End If
        PrintWord = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        PrntStr(0) = LSet(PrintWord, 26)
        ' Only these company codes print the fixed tax-number text; others get 20 blank columns so
        ' every row stays 26 + 20 = 46 wide, matching the dash rules.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            PrntStr(1) = LSet("Tin No: 33000000000", 20)
        Else
            PrntStr(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(18) & PrntStr(0) & PrntStr(1))

        PrintWord = IIf(Trim(area) = "", "", area & ", ") & city
        PrntStr(0) = LSet(PrintWord, 26)
        PrntStr(1) = LSet("Date  : " & Format(StrDate, "dd/MMM/yyyy"), 20)
        PrintLine(1, PrntStr(0) & PrntStr(1))
        PrntStr(0) = LSet("PHONE: " & phone, 26)
        ' The "Billno" shown on the receipt is the receipt-issue number, not the bill number read
        ' on the first line.
        PrntStr(1) = LSet("Billno: " & Trim(CStr(RECISSNO)), 20)
        PrintLine(1, PrntStr(0) & PrntStr(1))


        ' The customer comes from the main database, keyed by the cusCode of the first matching
        ' Outstanding row in TRANDB; with no match no address block is printed, CuName stays unset
        ' and the later line reads just "M/s. ".
        Sql = "Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "') "
        Datareader = SKDATA(Sql, MainCon)
        If Datareader.Read = True Then

            PrintWord = "----------------------------------------------"
            PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("cuscode") & ""
            ' Val drops leading zeros and any trailing text, so "00123" prints as 123.
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Val(Trim(PrintWord)), 46) : PrintLine(1, PrintWord)


            PrintWord = Datareader.Item("cusname") & ""
            ' CuName keeps the padded name for the "M/s." line after the amount.
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : CuName = PrintWord : PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("doorno") & " " & Datareader.Item("add1") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("add2") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("add3") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("area") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
            ' The hyphen is added only when a pincode is present, e.g. "Salem-636001" or just
            ' "Salem".
            PrintWord = Datareader.Item("city") & IIf(Trim(Datareader.Item("pincode") & "") = "", "", "-") & Datareader.Item("pincode") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
            PrintWord = Datareader.Item("phone") & " " & Datareader.Item("cell") & ""
            If Not Trim(PrintWord) = "" Then PrintWord = LSet(Trim(PrintWord), 46) : PrintLine(1, PrintWord)
        End If
        Datareader.Close()

        PrintWord = "----------------------------------------------"
        PrintLine(1, PrintWord)

        ' The mode is chosen in order: any collection row flagged R gives CARD, otherwise a row
        ' flagged Q gives CHEQUE, otherwise CASH; a receipt with both R and Q rows therefore
        ' prints CARD.
        Sql = "Select * from Collection S where refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'"
        Datareader = SKDATA(Sql, TranCon)
        If Datareader.Read = True Then
            PayMode = "CARD"
        Else
            Datareader.Close()
            Sql = "Select * from Collection S where refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'"
            Datareader = SKDATA(Sql, TranCon)
            If Datareader.Read = True Then
                PayMode = "CHEQUE"
            Else
                Datareader.Close()
                PayMode = "CASH"
            End If
        End If
        Datareader.Close()

        PrintWord = "Receipt"
        ' Format rounds the half-width: (46-7)/2 = 19.5 becomes "20", giving 20 spaces before
        ' "Receipt".
        PrintWord = Space(Format((46 - Len(PrintWord)) / 2, "0")) & PrintWord
        PrintLine(1, PrintWord)
        PrintWord = "----------------------------------------------"
        PrintLine(1, PrintWord)

        ' r is a field, not a local; it is reset here and used as the serial-number counter.
        r = 0
        BAmount = 0
        TotAmount = 0
        xDiscount = 0
        ' Amount is the net of the outstanding rows, R positive and everything else negative.
        ' Discount is the same net over collection rows flagged LS with the same keys. A sum over
        ' no rows is NULL: a NULL Amount means no such receipt, a NULL Discount reads as 0.
        Sql = "Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
        Datareader = SKDATA(Sql, TranCon)
        ' A NULL Amount means no matching outstanding rows, so the receipt is abandoned after the
        ' header and customer block were already written, and the batch file is never run.
        If Datareader.Read = True AndAlso Not Datareader.Item("Amount") Is DBNull.Value Then

            ' The figure received is Amount plus Discount, e.g. Amount 1000 and Discount 50 print
            ' "Received Rs 1050.00 /-".
            PrintWord = Val(Datareader.Item("Amount") & "") + Val(Datareader.Item("Discount") & "")
            xDiscount = Val(Datareader.Item("discount") & "")
            PrintWord = "Received Rs " & Format(Val(PrintWord), "0.00") & " /-"
            PrintLine(1, PrintWord)

            PrintWord = Val(Datareader.Item("Amount") & "") + Val(Datareader.Item("Discount") & "")
            ' A negative net is made positive before it is turned into words, so the wording never
            ' carries a sign while the figure above still may.
            If Val(PrintWord) < 0 Then PrintWord = Val(PrintWord) * -1

            PrintWord = "(" & SKPer.NoToWord(Val(PrintWord)) & ")"
            ' Wording longer than 46 characters is split into two 46-character lines; anything
            ' past character 92 is not printed.
            If Len(Trim(PrintWord)) > 46 Then
                PrintLine(1, Mid(Trim(PrintWord), 1, 46))
                PrintLine(1, Mid(Trim(PrintWord), 47, 46))
            Else
                PrintLine(1, PrintWord)
            End If

            PrintWord = "by " & PayMode & " from "
            PrintLine(1, PrintWord)

            PrintLine(1, "M/s. " & CuName)
            PrintWord = "towards settlement of"
            PrintLine(1, PrintWord)
            PrntStr(0) = LSet("Sno.", 5)
            PrntStr(1) = LSet("BillNo", 14)
            PrntStr(2) = LSet("Date", 12)
            PrntStr(3) = RSet("Amount", 15)

            PrintWord = "----------------------------------------------"
            PrintLine(1, PrintWord)
            PrintLine(1, PrntStr(0) & PrntStr(1) & PrntStr(2) & PrntStr(3))
            PrintWord = "----------------------------------------------"
            PrintLine(1, PrintWord)
        Else
            MsgBox("Invalid Entry")
            Datareader.Close()
            Dim IntArrayFileErr(0) As Integer
            IntArrayFileErr(0) = 1
            FileClose(IntArrayFileErr)
            Exit Sub
        End If
        Datareader.Close()
        ' RecIssNo1 is the RecIssNo of the earliest non-deleted outstanding row with the same
        ' BillNo, and it fills the BillNo column of each detail line.
        Sql = "Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=" & Val(BILLNO) & " and RecIssNo=" & Val(RECISSNO) & " and yearcontrol='" & Trim(SearchYearCodestr) & "' and isnull(de,'')<>'Y' and rdate='" & StrDate.ToString("dd/MMM/yyyy") & "' "
        Datareader = SKDATA(Sql, TranCon)
        r = 0
        Do While Datareader.Read = True
            r = r + 1
            PrntStr(0) = LSet(CStr(r), 5)
            PrintWord = ""
            If Not Datareader.Item("RecIssNo1") Is DBNull.Value Then PrintWord = Datareader.Item("RecIssNo1") & ""
            PrntStr(1) = LSet(Trim(PrintWord), 14)
            PrintWord = ""
            If Not Datareader.Item("BillDate") Is DBNull.Value Then PrintWord = Format(Datareader.Item("BillDate"), "dd/MMM/yyyy")
            PrntStr(2) = LSet(Trim(PrintWord), 12)

            PrintWord = ""
            If Not Datareader.Item("Amount") Is DBNull.Value Then PrintWord = Datareader.Item("Amount") & ""
            ' R rows stay positive and every other row is negated, the same rule as the Amount
            ' sum, so BAmount ends equal to that Amount when no row has a NULL amount.
            If UCase(Trim(Datareader.Item("RecIss") & "")) = "R" Then
            Else
                PrintWord = Val(PrintWord) * -1
            End If
            PrntStr(3) = RSet(Format(Val(PrintWord), "0.00"), 15)


            BAmount = BAmount + Val(PrintWord)
            PrintWord = ""
            PrintLine(1, PrntStr(0) & PrntStr(1) & PrntStr(2) & PrntStr(3))

        Loop
        Datareader.Close()
        PrintWord = "----------------------------------------------"
        PrintLine(1, PrintWord)
        PrntStr(0) = LSet("", 5)
        PrntStr(1) = LSet("Total", 14)
        PrntStr(2) = LSet("", 12)
        PrntStr(3) = RSet(Format(Val(BAmount), "0.00"), 15)
        PrintWord = ""
        PrintLine(1, PrntStr(0) & PrntStr(1) & PrntStr(2) & PrntStr(3))

        ' The Discount and Received lines appear only when the discount net is non-zero; Received
        ' is BAmount + xDiscount, the same figure printed after "Received Rs".
        If Not Val(xDiscount) = 0 Then
            PrntStr(0) = LSet("", 5)
            PrntStr(1) = LSet("Discount", 14)
            PrntStr(2) = LSet("", 12)
            PrntStr(3) = RSet(Format(Val(xDiscount), "0.00"), 15)
            PrintWord = ""
            PrintLine(1, PrntStr(0) & PrntStr(1) & PrntStr(2) & PrntStr(3))


            PrintWord = "----------------------------------------------"
            PrintLine(1, PrintWord)
            PrntStr(0) = LSet("", 5)
            PrntStr(1) = LSet("Received", 14)
            PrntStr(2) = LSet("", 12)
            PrntStr(3) = RSet(Format(Val(BAmount) + Val(xDiscount), "0.00"), 15)
            PrintWord = ""
            PrintLine(1, PrntStr(0) & PrntStr(1) & PrntStr(2) & PrntStr(3))
        End If


        PrintWord = "----------------------------------------------"
        PrintLine(1, PrintWord)


        ' Blank lines leave room for the signatures above the caption, and the trailing "." line
        ' and escape sequence are written last, after all text.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, "Receiver's Signature      Cashier's Signature ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")

        ' The output file must be closed before the batch copies it, or the printer could get an
        ' incomplete file.
        FileClose(IntArrayFile)

        ' The batch file is written only when it does not exist yet, so an existing
        ' SupSalPrint.Bat is used as it stands and edits to these two lines will not replace it.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(IntArrayFile)
        End If
Re:
        ' Shell returns without waiting for the batch; answering Yes runs it again on the same
        ' SupSales.txt, reprinting the receipt without rebuilding it.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Receipt Print") = MsgBoxResult.Yes Then
            GoTo Re
        End If
    End Sub
End Class
