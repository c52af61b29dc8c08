' Receipts and a party statement for the outstanding screen are written as plain-text printer
' files, along with the keyboard order of its fields. SalesPrint and Print2 read five
' "label:value" lines from SupSalPrint.txt: the ref no, the receipt number, a remark or settle
' text, the year control and the date. They look up the party, the pay mode, the totals and the
' lines in the Customer, Collection and Outstanding tables, write SupSales.txt, and send it to the
' printer through SupSalPrint.Bat. OutPrint instead builds the chosen party's statement from the
' rows already in Msf, at one of two widths chosen by PrintFormat. All three prints use file
' number 1 and the shared variables ap and r, so they cannot run overlapped. The key handlers move
' focus in a fixed chain, and most of them rerun CmdView_Click on the way.
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    ' Controls the layout creates, declared as the outstanding transfer declares them.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtSearchBillNoTo As System.Windows.Forms.TextBox
    Friend WithEvents TxtToAmt As System.Windows.Forms.TextBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Public WithEvents TxtCusCodeE As System.Windows.Forms.TextBox
    Public WithEvents TxtPanNoE As System.Windows.Forms.TextBox
    Friend WithEvents Label1, Label2, Label3, Label4, Label6, Label7, Label8, Label9, Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11, Label12, Label13, Label14, Label15, Label20, Label24, Label25, Label26 As System.Windows.Forms.Label

    Dim ERefNo As Double
    Dim ERecIssNo, EAmount As Double
    Dim EYearControl As String
    Dim ERDate As String
    Dim EBillNo As String
    Dim EntMode As Integer
    Dim EReceiptNo As Long
    Dim DateValid As Boolean
    Dim StrDate As String

    ' The save's insert text and the prints' counters.
    Dim StrColumn As String, StrInsert As String
    Dim StrProjectCode As Double, StrAgainstCode As Double
    Dim TRANS As SqlTransaction
    Dim Cn As Integer, SlNo As Integer

    ''' <summary>Enter goes on from the branch to the party's branch.</summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then CboPBranch.Focus()
    End Sub

    ' The receipt prints of the sibling outstanding screens: SalesPrint of the outstanding
    ' transfer, Print2 and OutPrint of the internal transfer. The receipts read SupSalPrint.txt,
    ' which this screen writes the same way; the statement prints the chosen party's bills.
    Private Sub SalesPrint()

        ' B is the running total of the printed lines, CCb is the discount, and CB is the party
        ' code that the closing balance query reads. BK holds the columns of one printed line.
        Dim B As Double, BL As Double, CCb As Double, BK() As String, Remark As String, PayMode As String
        Dim Bal As Double, YearCtrl As String
        Dim C2 As String = ""
        Dim CB As Double = 0
        Dim CusName As String, AccDate As Date, Refno As Double, BI As Double, RecIss1 As Integer
        Dim CD As Date
        ' Slots 0 to 3 of BK carry the serial, bill, date and amount columns. Each is padded to
        ' its own width, so the line totals 46 characters.
        BK = New String(10) {}
        Bal = 0 : Remark = "" : YearCtrl = ""
        Dim Rs As SqlDataReader
        ' SupSalPrint.txt must be written before this runs, because the ref no, receipt number,
        ' year control and date read from it key every later query.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        RecIss1 = 0
        ' The counter picks each field by its line number, and any lines after the fifth are read
        ' but ignored. Each value is the text after the first colon. A line with no colon gives
        ' InStr 0, so Mid starts at 1 and takes the whole line.
        While Not EOF(1)
            RecIss1 = RecIss1 + 1
            ap = LineInput(1)
            If RecIss1 = 1 Then
                ' Refno and BI are Doubles, so a value that is not numeric raises a conversion
                ' error here.
                Refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 2 Then
                BI = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 3 Then
                Remark = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 4 Then
                YearCtrl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 5 Then
                CD = Mid(ap, InStr(1, ap, ":") + 1)
                ' Passing the date through a "dd/MMM/yyyy" string drops the time of day. This lets
                ' AccDate.Date match the rdate of the receipt's rows exactly.
                AccDate = CD.ToString("dd/MMM/yyyy")
            End If
        End While
        ' The input file is closed first, because number 1 is reopened at once for output.
        FileClose({1})

        ' OpenMode.Output replaces the previous receipt, so SupSales.txt only ever holds the
        ' latest print.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        C2 = Trim(COM)
        ' The name is centred by padding 18 minus half its length. For example, a 10-character
        ' name gets 13 spaces. A name over 37 characters gets no padding.
        PrintLine(1, Space(Math.Max(0, CInt(Format((18 - (Len(Trim(C2)) / 2)), "0")))) & Chr(27) & "!" & " " & Trim(C2) & Chr(27) & "!" & Chr(2))
        ' Blank address parts are skipped along with their commas. LSet pads or cuts the result to
        ' 26 characters, which keeps the right-hand column aligned.
        C2 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        ' Only for the listed company codes does the right-hand column carry the Tin line. Every
        ' other code gets 20 blanks, so the line width does not change.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            BK(1) = Microsoft.VisualBasic.LSet("Tin No: 33000000000", 20)
        Else
            BK(1) = Microsoft.VisualBasic.LSet("", 20)
        End If
        ' The escape prefix sets the print mode for the address. Each header line is 26 + 1 + 20 =
        ' 47 characters.
        PrintLine(1, Chr(27) & Chr(14) & BK(0) & Space(1) & BK(1))
        C2 = IIf(Trim(area) = "", "", area & ", ") & city
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        BK(1) = Microsoft.VisualBasic.LSet("Date  : " & Format((AccDate), "dd/MMM/yyyy"), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' The listed company codes print a blank where the phone would go.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Then
            BK(0) = Microsoft.VisualBasic.LSet("", 26)
        Else
            BK(0) = Microsoft.VisualBasic.LSet("PHONE: " & phone, 26)
        End If
        BK(1) = Microsoft.VisualBasic.LSet("Billno: " & Trim(BI), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' The party comes from the main database, through the first undeleted Outstanding row of
        ' this receipt, matched by ref no, receipt number, year control and date.
        Rs = SKReader("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate) ", MainCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)

        ' When no party is found, the whole block is skipped. CB then stays 0 and CusName stays
        ' unset, so the "M/s." line prints with an empty name.
        If Rs.Read Then
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            C2 = Rs("cuscode") & ""
            ' CB keeps the numeric party code for the closing balance query.
            CB = Val(C2)
            If Trim(C2) <> "" Then
                ' Val drops any leading zeros from the code, so "00042" prints as 42.
                C2 = Microsoft.VisualBasic.LSet(Val(Trim(C2)), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("cusname") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                CusName = C2
                PrintLine(1, C2)
            End If
            C2 = Rs("doorno") & " " & Rs("add1") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("add2") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("add3") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("area") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            ' The dash is added only when there is a pincode, so "X" with "12345" prints as
            ' "X-12345", and "X" alone stays as it is.
            C2 = Rs("city") & IIf(Trim(Rs("pincode") & "") = "", "", "-") & Rs("pincode") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("phone") & " " & Rs("cell") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                PrintLine(1, C2)
            End If
        End If
        Rs.Close()
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' Pay mode is checked in a fixed order. A Collection row flagged R means CARD, otherwise
        ' one flagged Q means CHEQUE, and with neither it is CASH. A receipt with both flags
        ' prints CARD.
        Rs = SKReader("Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='R'", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        If Rs.Read Then
            PayMode = "CARD" : Rs.Close()
        Else
            Rs.Close()
            Rs = SKReader("Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='Q'", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
            If Rs.Read Then
                PayMode = "CHEQUE" : Rs.Close()
            Else
                Rs.Close() : PayMode = "CASH"
            End If
        End If
        C2 = "Receipt"
        ' (46 - 7) / 2 gives 19.5 before formatting, which centres the seven-letter word within
        ' the 46-character width.
        C2 = Space(Format(((46 - Len(C2)) / 2), "0")) & C2
        PrintLine(1, C2)
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' The counters and totals are reset, because r is shared with the other print routines.
        r = 0 : B = 0 : BL = 0 : CCb = 0
        ' Amount nets the receipt's Outstanding rows, counting R as plus and the rest as minus.
        ' Discount nets its Collection rows flagged LS. Because of "having count(*)>0", a receipt
        ' with no rows returns no row at all rather than one row of NULLs, so it falls into
        ' Invalid Entry.
        Rs = SKReader("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate ) Discount " & _
        " from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate having count(*)>0", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        If Rs.Read Then
            ' A SUM over no matching rows holds NULL; appending "" and
            ' applying Val turns those NULLs into 0.
            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            CCb = Val(Rs("discount") & "")
            ' Received is the amount plus the discount. For example, 900 with a 100 discount
            ' prints "Received Rs 1000.00 /-".
            C2 = "Received Rs " & Format(Val(C2), "0.00") & " /-"
            PrintLine(1, C2)

            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            ' The words are built from the absolute value, so a negative net still prints as a
            ' positive amount in words.
            If Val(C2) < 0 Then C2 = Val(C2) * -1
            C2 = "(" & SKPer.NoToWord(Val(C2)) & ")"
            ' Words longer than 46 characters are cut into two lines, and any text past character
            ' 92 is not printed.
            If Len(Trim(C2)) > 46 Then
                PrintLine(1, Mid(Trim(C2), 1, 46))
                PrintLine(1, Mid(Trim(C2), 47, 46))
            Else
                PrintLine(1, C2)
            End If
            C2 = "by" & " " & PayMode & " from "
            PrintLine(1, C2)
            PrintLine(1, "M/s. " & CusName)
            C2 = "towards settlement of"
            PrintLine(1, C2)
            BK(0) = Microsoft.VisualBasic.LSet("Sno.", 5)
            BK(1) = Microsoft.VisualBasic.LSet("BillNo", 14)
            BK(2) = Microsoft.VisualBasic.LSet("Date", 12)
            BK(3) = Microsoft.VisualBasic.RSet("Amount", 15)
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
        Else
            ' With no matching rows, only the header has been written. The reader and file are
            ' closed and nothing is sent to the printer.
            MsgBox("Invalid Entry")
            Rs.Close()
            FileClose({1})
            Exit Sub
        End If
        Rs.Close()
        ' RecIssNo1 is the RecIssNo of the bill's earliest undeleted Outstanding row, ordered by
        ' rdate, then updated, then uptime. That number is printed in the BillNo column in place
        ' of the row's own.
        Rs = SKReader("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime ) RecIssNo1,* from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate ", TranCon, "@RefNo", Val(Refno), "@No", Val(BI), "@YearControl", Trim(YearCtrl), "@RDate", AccDate.Date)
        r = 0
        While Rs.Read
            r = r + 1
            BK(0) = Microsoft.VisualBasic.LSet(r, 5)
            C2 = ""
            If Not Rs.Item("RecIssNo1") Is DBNull.Value Then C2 = Rs("RecIssNo1") & ""
            BK(1) = Microsoft.VisualBasic.LSet(Trim(C2), 14)
            C2 = ""
            If Not Rs.Item("BillDate") Is DBNull.Value Then C2 = Format(Rs("BillDate"), "dd/MMM/yyyy")
            BK(2) = Microsoft.VisualBasic.LSet(Trim(C2), 12)
            C2 = ""
            If Not Rs.Item("Amount") Is DBNull.Value Then C2 = Rs("Amount") & ""
            ' R rows print as they are and all other rows are negated. B sums them, so R 500 with
            ' I 100 prints 500.00 and -100.00 under a Total of 400.00.
            If UCase(Trim(Rs("RecIss") & "")) = "R" Then

            Else
                C2 = Val(C2) * -1
            End If
            BK(3) = Microsoft.VisualBasic.RSet(Format(Val(C2), "0.00"), 15)
            B = B + Val(C2)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        End While
        Rs.Close()
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        BK(0) = Microsoft.VisualBasic.LSet("", 5)
        BK(1) = Microsoft.VisualBasic.LSet("Total", 14)
        BK(2) = Microsoft.VisualBasic.LSet("", 12)
        BK(3) = Microsoft.VisualBasic.RSet(Format(Val(B), "0.00"), 15)
        C2 = ""
        PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        ' The discount and received lines appear only when there is a discount. Received then
        ' equals the Total plus the discount.
        If Not Val(CCb) = 0 Then
            BK(0) = Microsoft.VisualBasic.LSet("", 5)
            BK(1) = Microsoft.VisualBasic.LSet("Discount", 14)
            BK(2) = Microsoft.VisualBasic.LSet("", 12)
            BK(3) = Microsoft.VisualBasic.RSet(Format(Val(CCb), "0.00"), 15)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            BK(0) = Microsoft.VisualBasic.LSet("", 5)
            BK(1) = Microsoft.VisualBasic.LSet("Received", 14)
            BK(2) = Microsoft.VisualBasic.LSet("", 12)
            BK(3) = Microsoft.VisualBasic.RSet(Format((Val(B) + Val(CCb)), "0.00"), 15)
            C2 = ""
            PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
        End If
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        ' Balance nets every undeleted Outstanding row of the party up to the receipt date, not
        ' just this receipt. It is printed only when it is nonzero.
        Rs = SKReader("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from OutStanding S where CusCode=@CusCode and isnull(de,'')<>'Y' and rdate<=@RDate ", TranCon, "@CusCode", Val(CB), "@RDate", AccDate.Date)
        If Rs.Read Then
            B = Val(Rs("Amount") & "")
            If Not Val(B) = 0 Then
                PrintLine(1, "")
                BK(0) = Microsoft.VisualBasic.LSet("", 5)
                BK(1) = Microsoft.VisualBasic.LSet("Balance", 14)
                BK(2) = Microsoft.VisualBasic.LSet("", 12)
                BK(3) = Microsoft.VisualBasic.RSet(Format(Val(B), "0.00"), 15)
                C2 = ""
                PrintLine(1, BK(0) & BK(1) & BK(2) & BK(3))
            End If
        End If
        Rs.Close()
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        ' The escape codes switch the print mode for the signature line and then back again.
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Receiver's Signature      Cashier's Signature " & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ") : PrintLine(1, " ")
        PrintLine(1, ".")
        ' A final printer escape sequence follows the last line.
        PrintLine(1, Chr(27) & "i")
        FileClose({1})
        ' The batch is created only if it is missing. It types SupSales.txt to the Prn device, so
        ' a batch that already exists is never rewritten.
        If Dir(SKCurDir & "\SupSalPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit") : FileClose({1})
        End If
        ' No is the default button. Each Yes runs the batch again, and Shell returns without
        ' waiting, so a copy may still be printing when the next question appears.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = vbYes
            Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        Loop
    End Sub

    Private Sub Print2()
        ' BalW and Ho hold the ref no and receipt number from the file. TTot is the line total and
        ' Dis is the discount.
        Dim RecDate As Date, Ho, BalW, BalG As Double, BookV As String, I As Integer
        Dim rep As SqlDataReader, CompName As String
        Dim Dis As Double, SettleBy As String, X() As String, TTot As Double
        X = New String(10) {}
        Dis = 0.0#
        SettleBy = ""
        Dim BillPrefix As String = ""
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Do While Not EOF(1)
            I = (I + 1)
            ap = LineInput(1)
            If I = 1 Then
                BalW = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf I = 2 Then
                Ho = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf I = 3 Then
                SettleBy = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 4 Then
                BillPrefix = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf I = 5 Then
                RecDate = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Converting through "dd/MMM/yyyy" and back drops the time part, so RecDate.Date
                ' matches rdate.
                RecDate = CDate(RecDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        Dim YearCtl As String = Trim(BillPrefix)

        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        BookV = Trim(COM)
        ' Names of up to 20 characters are centred in 22 columns with (22 - length) / 2 spaces, so
        ' a 10-character name gets 6. Longer names print unpadded.
        If Len(BookV) <= 20 Then
            PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(BookV)) / 2) & BookV & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "!" & " " & BookV & Chr(27) & "!" & Chr(1))
        End If
        BookV = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        X(0) = LSet(BookV, 26)
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            X(1) = LSet("Tin No: 00000000000", 20)
        Else
            X(1) = LSet("", 20)
        End If
        ' No space separates the two columns here, so each header line is 26 + 20 = 46 characters.
        PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1))
        BookV = IIf(Trim(area) = "", "", area & ", ") & city
        X(0) = LSet(BookV, 26)
        X(1) = LSet("Date  : " & Format((RecDate), "dd/MMM/yyyy"), 20)
        PrintLine(1, X(0) & X(1))
        ' Unlike SalesPrint, the phone line is printed for every company code.
        X(0) = LSet("PHONE: " & phone, 26)
        X(1) = LSet("Billno: " & Trim(CStr(Ho)), 20)
        PrintLine(1, X(0) & X(1))
        Dim CLs(10) As String
        CLs(0) = "Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate) "
        ' The party is matched the same way as in SalesPrint. CompName stays empty when no party
        ' row is found.
        rep = SKReader(CLs(0), MainCon, "@RefNo", Val(BalW), "@No", Val(Ho), "@YearControl", YearCtl, "@RDate", RecDate.Date)
        If rep.Read Then
            BookV = "----------------------------------------------"
            PrintLine(1, BookV)
            BookV = rep!cuscode & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(CStr(Val(Trim(BookV))), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!cusname & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                CompName = BookV
                PrintLine(1, BookV)
            End If
            BookV = rep!doorno & " " & rep!add1 & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!add2 & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!add3 & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!area & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!city & IIf(Trim(rep!pincode & "") = "", "", "-") & rep!pincode & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
            BookV = rep!phone & " " & rep!cell & ""
            If Trim(BookV) <> "" Then
                BookV = LSet(Trim(BookV), 46)
                PrintLine(1, BookV)
            End If
        End If
        rep.Close()
        BookV = "----------------------------------------------"
        PrintLine(1, BookV)
        CLs(0) = "Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='R'"
        rep = SKReader(CLs(0), TranCon, "@RefNo", Val(BalW), "@No", Val(Ho), "@YearControl", YearCtl, "@RDate", RecDate.Date)
        ' The pay mode follows the same order as in SalesPrint: R gives CARD, then Q gives CHEQUE,
        ' otherwise CASH.
        If rep.Read = True Then
            SettleBy = "CARD"
            rep.Close()
        Else
            rep.Close()
            CLs(0) = "Select * from Collection S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate and isnull(Flag,'')='Q'"
            rep = SKReader(CLs(0), TranCon, "@RefNo", Val(BalW), "@No", Val(Ho), "@YearControl", YearCtl, "@RDate", RecDate.Date)
            If rep.Read = True Then
                SettleBy = "CHEQUE"
                rep.Close()
            Else
                rep.Close()
                SettleBy = "CASH"
            End If
        End If
        BookV = "Receipt"
        BookV = Space(Format(((46 - Len(BookV)) / 2), "0")) & BookV
        PrintLine(1, BookV)
        BookV = "----------------------------------------------"
        PrintLine(1, BookV)
        r = 0
        TTot = 0
        BalG = 0
        Dis = 0
        ' This query has no having clause, so it always returns one row. The DBNull test on Amount
        ' below is what sends a receipt with no rows to Invalid Entry.
        CLs(0) = "Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate ) Discount from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
        rep = SKReader(CLs(0), TranCon, "@RefNo", Val(BalW), "@No", Val(Ho), "@YearControl", YearCtl, "@RDate", RecDate.Date)
        If rep.Read = True AndAlso Not rep!Amount Is DBNull.Value Then
            ' The received figure is the net amount plus the LS discount, and the words below use
            ' its absolute value.
            BookV = Val(rep!Amount & "") + Val(rep!Discount & "")
            Dis = Val(rep!discount & "")
            BookV = "Received Rs " & Format(Val(BookV), "0.00") & " /-"
            PrintLine(1, BookV)
            BookV = Val(rep!Amount & "") + Val(rep!Discount & "")
            If Val(BookV) < 0.0# Then
                BookV = Val(BookV) * -1
            End If
            BookV = "(" & SKPer.NoToWord(Val(BookV)) & ")"
            If Len(Trim(BookV)) > 46 Then
                PrintLine(1, Mid(Trim(BookV), 1, 46))
                PrintLine(1, Mid(Trim(BookV), 47, 46))
            Else
                PrintLine(1, BookV)
            End If
            BookV = "by " & SettleBy & " from "
            PrintLine(1, BookV)
            PrintLine(1, "M/s. " & CompName)
            BookV = "towards settlement of"
            PrintLine(1, BookV)
            X(0) = LSet("Sno.", 5)
            X(1) = LSet("BillNo", 14)
            X(2) = LSet("Date", 12)
            X(3) = RSet("Amount", 15)
            BookV = "----------------------------------------------"
            PrintLine(1, BookV)
            ' The heading and each line are wrapped in print mode escapes, and the mode is
            ' switched back after each line.
            PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1) & X(2) & X(3) & Chr(27) & "!" & Chr(1))
            BookV = "----------------------------------------------"
            PrintLine(1, BookV)
        Else
            MsgBox("Invalid Entry")
            rep.Close()
            FileClose(1)
            Exit Sub
        End If
        rep.Close()
        ' Here RecIssNo1 orders only by Rdate. When a bill has several rows on one date, which
        ' row's number is taken is not fixed.
        CLs(0) = "Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=@RefNo and RecIssNo=@No and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate "
        rep = SKReader(CLs(0), TranCon, "@RefNo", Val(BalW), "@No", Val(Ho), "@YearControl", YearCtl, "@RDate", RecDate.Date)
        r = 0
        Do Until rep.Read = False
            r = r + 1
            X(0) = LSet(r, 5)
            BookV = ""
            If Not (rep!RecIssNo1 Is System.DBNull.Value) Then BookV = rep!RecIssNo1 & ""
            ' The bill column is the first two characters of the bill number, a dash, and
            ' RecIssNo1 padded to 11. For example, bill "SA123" with RecIssNo1 45 gives "SA-45"
            ' followed by 9 spaces, 14 characters in all.
            X(1) = Mid(Trim(rep!billno & ""), 1, 2) & "-" & LSet(Trim(BookV), 14 - 3)
            BookV = ""
            If Not (rep!BillDate Is System.DBNull.Value) Then BookV = Format(rep!BillDate, "dd/MMM/yyyy")
            X(2) = LSet(Trim(BookV), 12)
            BookV = ""
            If Not (rep!Amount Is System.DBNull.Value) Then BookV = rep!Amount & ""
            ' As in SalesPrint, R rows count as plus and all others as minus in TTot.
            If UCase(Trim(rep!RECISS & "")) = "R" Then
            Else
                BookV = Val(BookV) * -1
            End If
            X(3) = RSet(Format(Val(BookV), "0.00"), 15)
            TTot = TTot + Val(BookV)
            BookV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1) & X(2) & X(3) & Chr(27) & "!" & Chr(1))
        Loop
        rep.Close()
        BookV = "----------------------------------------------"
        PrintLine(1, BookV)
        X(0) = LSet("", 5)
        X(1) = LSet("Total", 14)
        X(2) = LSet("", 12)
        X(3) = RSet(Format(Val(TTot), "0.00"), 15)
        BookV = ""
        PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1) & X(2) & X(3) & Chr(27) & "!" & Chr(1))
        ' The discount and received lines appear only when Dis is nonzero. No closing balance is
        ' printed by this routine.
        If Val(Dis) <> 0.0# Then
            X(0) = LSet("", 5)
            X(1) = LSet("Discount", 14)
            X(2) = LSet("", 12)
            X(3) = RSet(Format(Val(Dis), "0.00"), 15)
            BookV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1) & X(2) & X(3) & Chr(27) & "!" & Chr(1))

            BookV = "----------------------------------------------"
            PrintLine(1, BookV)

            X(0) = LSet("", 5)
            X(1) = LSet("Received", 14)
            X(2) = LSet("", 12)
            X(3) = RSet(Format(Val(TTot) + Val(Dis), "0.00"), 15)
            BookV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1) & X(2) & X(3) & Chr(27) & "!" & Chr(1))
        End If

        BookV = "----------------------------------------------"
        PrintLine(1, BookV)
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Receiver's Signature      Cashier's Signature " & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, Chr(27) & Chr(105))
        FileClose(1)
        ' The batch is created only if it is missing, as in SalesPrint.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
NewPrint:
        ' The first copy goes out without asking. Each Yes to the later question jumps back here
        ' and runs the batch again.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus, False)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Raman") = MsgBoxResult.Yes Then GoTo NewPrint

    End Sub

    Private Sub OutPrint()
        Dim CusRs As System.Data.SqlClient.SqlDataReader
        Dim i As Integer
        Dim Prnstr As String = ""
        Dim dblDb As Double
        Dim dblCr As Double
        Dim FormattedText(5) As String

        ' PrintFormat 1 gives a 66-column statement. Any other value gives a 46-column one with
        ' the same fields.
        If Val(PrintFormat) = 1 Then
            FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Prnstr = COM
            ' The name is offset by 24 minus half its length. For example, a 10-character name
            ' gets 19 spaces.
            PrintLine(1, Space(Format((24 - (Len(Trim(Prnstr)) / 2)), "0")) & Chr(27) & "!" & " " & Trim(Prnstr) & Chr(27) & "!" & Chr(2))
            Prnstr = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            FormattedText(0) = LSet(Prnstr, 40)
            FormattedText(1) = LSet("Tin No: 12345678901", 25)
            PrintLine(1, Chr(27) & Chr(14) & FormattedText(0) & Space(1) & FormattedText(1))


            Prnstr = IIf((Trim(area)) = "", "", area & ", ") & city
            FormattedText(0) = LSet(Prnstr, 40)
            FormattedText(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 25)
            PrintLine(1, FormattedText(0) & Space(1) & FormattedText(1))

            FormattedText(0) = LSet("PHONE: " & phone, 40)
            ' Hour, minute and second are not zero-padded, so 9:05:07 prints as "9:5:7".
            FormattedText(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 25)
            PrintLine(1, FormattedText(0) & Space(1) & FormattedText(1))
            ' The party code is the text after the backtick in CmbParty, so "NAME`42" gives 42.
            ' With no backtick, InStr returns 0 and Val reads the whole text.
            CusRs = SKReader("Select * from customer where CusCode=@CusCode", MainCon, "@CusCode", Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            If CusRs.Read Then
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
                ' This layout prints the code as typed, while the 46-column layout passes it
                ' through Val.
                Prnstr = CusRs("cuscode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("cusname") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("doorno") & " " & CusRs("add1") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add2") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("add3") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("area") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                ' This layout joins city and pincode with no dash.
                Prnstr = CusRs("city") & "" & CusRs("pincode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("phone") & " " & CusRs("cell") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 65)
                    PrintLine(1, Prnstr)
                End If
            End If
            CusRs.Close()

            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)
            Prnstr = "OutStanding Print"
            Prnstr = Space(Format((66 - Len(Prnstr)) / 2, "0")) & Prnstr
            PrintLine(1, Prnstr)
            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)

            FormattedText(0) = LSet("Date", 14)
            FormattedText(1) = LSet("BillNo", 11)
            FormattedText(2) = LSet("Details", 24)
            FormattedText(3) = RSet("", 1)
            FormattedText(4) = RSet("Amount", 16)

            Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
            PrintLine(1, Prnstr)
            Prnstr = "------------------------------------------------------------------"
            PrintLine(1, Prnstr)
            i = 0
            dblDb = 0
            dblCr = 0
            With Msf
                ' Rows are read from Msf starting at index 1. Column 0 is printed as the date,
                ' column 7 is the bill reference, and column 5 is the amount.
                For i = 1 To .Rows.Count - 1
                    FormattedText(0) = LSet(Trim(.Item(i, 0)), 14)
                    If InStr(Trim(.Item(i, 7)), "-") > 0 Then
                        ' When the reference holds a dash, the text before the first dash is taken
                        ' from its eighth character on. For example, "ABCDEFG123-X" prints as
                        ' "123".
                        FormattedText(1) = LSet(Trim(Mid(Mid(Trim(.Item(i, 7)), 1, InStr(Trim(.Item(i, 7)), "-") - 1), 8)), 11)
                    Else
                        FormattedText(1) = LSet(Trim(.Item(i, 7)), 11)
                    End If

                    ' Rows with a zero amount are left out. The first two letters of the reference
                    ' pick the Details text, and an unknown prefix prints as those two letters.
                    If Val(Trim(.Item(i, 5))) <> 0 Then
                        If UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SA" Then
                            FormattedText(2) = LSet("SALES", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "SR" Then
                            FormattedText(2) = LSet("SALES RETURN", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PU" Then
                            FormattedText(2) = LSet("PURCHASE", 24)
                        ElseIf UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))) = "PR" Then
                            FormattedText(2) = LSet("PURCHASE RETURN", 24)
                        Else
                            FormattedText(2) = LSet(UCase(Trim(Mid(Trim(.Item(i, 7)), 1, 2))), 24)
                        End If

                        ' Each amount is printed and summed with its sign flipped, so -1500 and
                        ' 500 print as 1500.00 and -500.00 and add up to 1000.00.
                        dblDb = dblDb + Val(Val(Trim(.Item(i, 5))) * -1)
                        FormattedText(3) = RSet("", 1)
                        FormattedText(4) = RSet(Format(Val(Trim(.Item(i, 5)) * -1), "0.00"), 16)
                        Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                        PrintLine(1, Prnstr)
                    End If
                Next
            End With

            ' dblCr is never added to, so the Balance equals the sum of the flipped amounts. It is
            ' printed only when that sum is nonzero.
            If Val(dblDb) - Val(dblCr) <> 0 Then
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
                FormattedText(0) = LSet("Balance", 14)
                FormattedText(1) = LSet("", 11)
                FormattedText(2) = RSet("", 24)
                FormattedText(3) = RSet("", 1)
                FormattedText(4) = RSet(Format(Val(dblDb) - Val(dblCr), "0.00"), 16)
                Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                PrintLine(1, Prnstr)
                Prnstr = "------------------------------------------------------------------"
                PrintLine(1, Prnstr)
            End If

            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))
            FileClose(1)
        Else

            FileOpen(1, SKCurDir & "\OutStandPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            Prnstr = COM
            If Len(Prnstr) <= 20 Then
                ' The 46-column layout centres names of up to 20 characters in 22 columns, the
                ' same way Print2 does.
                PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(Prnstr)) / 2) & Prnstr & Chr(27) & "!" & Chr(1))
            Else
                PrintLine(1, Chr(27) & "!" & " " & Prnstr & Chr(27) & "!" & Chr(1))
            End If
            Prnstr = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
            FormattedText(0) = LSet(Prnstr, 26)
            FormattedText(1) = LSet("Tin No: 12345678901", 20)
            PrintLine(1, Chr(27) & "!" & Chr(14) & FormattedText(0) & FormattedText(1))
            Prnstr = IIf((Trim(area)) = "", "", area & ", ") & city
            FormattedText(0) = LSet(Prnstr, 26)
            FormattedText(1) = LSet("Date  : " & Now.ToString("dd/MMM/yyyy"), 20)
            PrintLine(1, FormattedText(0) & FormattedText(1))
            FormattedText(0) = LSet("PHONE: " & phone, 26)
            FormattedText(1) = LSet("Time  : " & Trim(Now.Hour & ":" & Now.Minute & ":" & Now.Second), 20)
            PrintLine(1, FormattedText(0) & FormattedText(1))
            CusRs = SKReader("Select * from customer where CusCode=@CusCode", MainCon, "@CusCode", Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))))
            If CusRs.Read Then
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
                Prnstr = CusRs("cuscode") & ""
                If Trim(Prnstr) <> "" Then
                    ' Val drops any leading zeros from the code in this layout.
                    Prnstr = LSet(Val(Trim(Prnstr)), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("cusname") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("doorno") & " " & CusRs("add1") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add2") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("add3") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("area") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
                Prnstr = CusRs("city") & IIf(Trim(CusRs("pincode") & "") = "", "", "-") & CusRs("pincode") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If

                Prnstr = CusRs("phone") & " " & CusRs("cell") & ""
                If Trim(Prnstr) <> "" Then
                    Prnstr = LSet(Trim(Prnstr), 46)
                    PrintLine(1, Prnstr)
                End If
            End If
            CusRs.Close()
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)
            Prnstr = "OutStanding Print"
            Prnstr = Space(Format((46 - Len(Prnstr)) / 2, "0")) & Prnstr
            PrintLine(1, Prnstr)
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)

            FormattedText(0) = LSet("Date", 12)
            FormattedText(1) = LSet("BillNo", 9)
            FormattedText(2) = LSet("Details", 13)
            FormattedText(3) = RSet("", 1)
            FormattedText(4) = RSet("Amount", 11)

            Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
            PrintLine(1, Prnstr)
            Prnstr = "----------------------------------------------"
            PrintLine(1, Prnstr)
            Dim lngI As Integer
            lngI = 0
            dblDb = 0
            dblCr = 0
            With Msf
                For lngI = 1 To .Rows.Count - 1
                    FormattedText(0) = LSet(Trim(.Item(lngI, 0)), 12)
                    If InStr(Trim(.Item(lngI, 7)), "-") > 0 Then
                        ' The bill column takes the same slice as in the wide layout, padded to 9
                        ' characters.
                        FormattedText(1) = LSet(Trim(Mid(Mid(Trim(.Item(lngI, 7)), 1, InStr(Trim(.Item(lngI, 7)), "-") - 1), 8)), 9)
                    Else
                        FormattedText(1) = LSet(Trim(.Item(lngI, 7)), 9)
                    End If

                    If Val(Trim(.Item(lngI, 5))) <> 0 Then
                        If UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "SA" Then
                            FormattedText(2) = LSet("SALES", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "SR" Then
                            FormattedText(2) = LSet("SALES RETURN", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "PU" Then
                            FormattedText(2) = LSet("PURCHASE", 13)
                        ElseIf UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))) = "PR" Then
                            FormattedText(2) = LSet("PURCHASE RETURN", 13)
                        Else
                            FormattedText(2) = LSet(UCase(Trim(Mid(Trim(.Item(lngI, 7)), 1, 2))), 13)
                        End If


                        ' The amounts and the Balance use the same sign flip as in the wide
                        ' layout.
                        dblDb = dblDb + Val(Val(Trim(.Item(lngI, 5))) * -1)

                        FormattedText(3) = RSet("", 1)
                        FormattedText(4) = RSet(Format(Val(Trim(.Item(lngI, 5)) * -1), "0.00"), 11)
                        Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                        PrintLine(1, Prnstr)
                    End If
                Next
            End With

            If Val(dblDb) - Val(dblCr) <> 0 Then
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
                FormattedText(0) = LSet("Balance", 12)
                FormattedText(1) = LSet("", 9)
                FormattedText(2) = RSet("", 13)
                FormattedText(3) = RSet("", 1)
                FormattedText(4) = RSet(Format(Val(dblDb) - Val(dblCr), "0.00"), 11)
                Prnstr = FormattedText(0) & FormattedText(1) & FormattedText(2) & FormattedText(3) & FormattedText(4)
                PrintLine(1, Prnstr)
                Prnstr = "----------------------------------------------"
                PrintLine(1, Prnstr)
            End If

            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, ".")
            PrintLine(1, Chr(27) & Chr(105))

            FileClose(1)
        End If
        ' The batch is created once and then run a single time, with no prompt for another copy.
        If Dir(SKCurDir & "\OutStandPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\OutStandPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\OutStandPrint.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        Shell("""" & SKCurDir & "\OutStandPrint.Bat""")
    End Sub

    ' The fields' focus colours, and the changes that nothing further hangs on.
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Enter, CboOthers.Enter, CboPBranch.Enter, TxtFilter.Enter, TxtOthers.Enter, TxtPartySearch.Enter, TxtTDS.Enter
        ' Entering any listed field turns it aqua. CboPBranch is not in the Leave list, so it
        ' stays aqua after focus moves on.
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.Leave, CboOthers.Leave, TxtFilter.Leave, TxtOthers.Leave, TxtPartySearch.Leave, TxtTDS.Leave
        ' Pattern 0 falls through to the Else branch in BackColorSk, which sets White.
        BackColorSk(sender, 0)
    End Sub

    Private Sub Field_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOthers.SelectedIndexChanged, MsfSpecial.Click, TxtFilter.TextChanged, TxtOthers.TextChanged, TxtPartySearch.TextChanged, TxtTDS.TextChanged, CboNode.SelectedIndexChanged
    End Sub

    ''' <summary>Enter takes the filter's value; a new kind of filter clears it.</summary>
    Private Sub CboFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFilter.KeyDown
        If e.KeyCode = Keys.Enter Then TxtFilter.Focus()
    End Sub

    Private Sub CboFilter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFilter.SelectedIndexChanged
        TxtFilter.Text = ""
    End Sub

    ''' <summary>Enter views the receipts with the filter.</summary>
    Private Sub TxtFilter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFilter.KeyDown
        ' SKClick is passed as the event argument so that CmdView_Click runs as though the button
        ' were clicked.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick)
    End Sub

    ''' <summary>Enter goes on from the TDS to the other deduction.</summary>
    Private Sub TxtTDS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTDS.KeyDown
        If e.KeyCode = Keys.Enter Then TxtOthers.Focus()
    End Sub

    ''' <summary>Enter asks for the other deduction's account when there is one, else goes on to the discount.</summary>
    Private Sub TxtOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOthers.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Val of empty or non-numeric text is 0, so a blank other deduction skips its account
            ' box.
            If Val(TxtOthers.Text) <> 0 Then CboOthers.Focus() Else TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>F1 lists the account heads for the other deduction; Enter goes on to the discount.</summary>
    Private Sub CboOthers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOthers.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 refills the box with undeleted customers whose codes appear in the undeleted rows
            ' of AcHeadMaster, ordered by name. The result is assigned back to CboOthers.
            CboOthers = FillComboBox1(CboOthers, "Select CusName Name,CusCode Code From Customer where CusCode in(Select CusCode from " & TRANDB & ".Dbo.AcHeadMaster where isnull(de,'')<>'Y') and isnull(de,'')<>'Y' order by CusName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>Enter looks the party up by the ID or cell typed here, as the party box does.</summary>
    Private Sub TxtPartySearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPartySearch.KeyDown
        ' The typed text replaces the party box's text, and the party box's Enter handling runs
        ' with the same key arguments.
        If e.KeyCode = Keys.Enter And Trim(TxtPartySearch.Text) <> "" Then
            CmbParty.Text = Trim(TxtPartySearch.Text)
            CmbParty_KeyDown(CmbParty, e)
        End If
    End Sub

    ''' <summary>Escape closes the month-wise abstract.</summary>
    Private Sub MsfSpecial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSpecial.KeyDown
        ' Hiding the grid returns the view to the main list.
        If e.KeyCode = Keys.Escape Then MsfSpecial.Visible = False
    End Sub

    ' The view's fields one after the other, each viewing again, as the outstanding transfer's do.
    Private Sub DtpView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpView.KeyDown
        If e.KeyCode = Keys.Enter Then DtpViewTo.Focus()
    End Sub

    Private Sub DtpViewTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpViewTo.KeyDown
        ' From here on, each Enter reruns the view before focus moves, so every filter is applied
        ' as it is passed.
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick) : CboNode.Focus()
    End Sub

    Private Sub CboNode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboNode.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView_Click(CmdView, SKClick) : cbouser.Focus()
    End Sub

    Private Sub cbouser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbouser.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView_Click(CmdView, SKClick)
            TxtSearchBillNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists only the operators not marked inactive, passing "ALL" where the
            ' other-deduction list passes an empty string.
            cbouser = FillComboBox1(cbouser, "select OperName Name,Oper_Code code from Operator where isnull(active,'')<>'N' order by OperName", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub TxtSearchBillNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchBillNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Copying the bill number into the upper bound narrows the range to one bill, so 125
            ' gives the range 125 to 125.
            TxtSearchBillNoTo.Text = TxtSearchBillNo.Text
            CmdView_Click(CmdView, SKClick)
            TxtFrAmt.Focus()
        End If
    End Sub

    Private Sub TxtFrAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Setting the upper amount equal to the lower one makes the view match that single
            ' amount.
            TxtToAmt.Text = TxtFrAmt.Text
            CmdView_Click(CmdView, SKClick)
        End If
    End Sub

    ''' <summary>Enter goes on to the project; F1 lists the issuing branches (PARAMS).</summary>
    Private Sub CboPBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists the active PARAMS rows that have an issuing branch name, ordered by that
            ' name, passing "ALL".
            CboPBranch = FillComboBox1(CboPBranch, "select issBRANCH Name,code Code from PARAMS where ISNULL(issBRANCH,'')<>'' and isnull(Active,'')<>'N' Order By issBRANCH", MainCon, "ALL", 1)
        End If
    End Sub
End Class
