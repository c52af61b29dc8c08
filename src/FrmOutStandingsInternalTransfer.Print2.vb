' Prints a receipt for one settlement to a text-mode printer. It first reads five "label:value"
' lines from SupSalPrint.txt: reference number, receipt number, settle mode, year control and
' receipt date. It then writes header, customer, amount, bill-row and total lines to SupSales.txt
' through file number 1, using the same reference/receipt/year/date filter in every query. Finally
' it runs a batch file that copies SupSales.txt to the printer, and repeats that step while the
' user asks for another print.
Imports System.Drawing.Graphics
Imports System.Drawing.Printing
Imports ADODB
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Imports System.IO.Ports

Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub Print2()
        Dim RecDate As Date, Ho, BalW, BalG As Double, BookV As String, I As Integer
        Dim rep As SqlDataReader, CompName As String
        Dim Dis As Double, SettleBy As String, X() As String, TTot As Double
        X = New String(10) {}
        Dis = 0.0#
        SettleBy = ""
        Dim BillPrefix As String = ""
        ' Only the first five lines are used, each taken after its first colon. A line with no
        ' colon gives InStr 0, so Mid starts at 1 and the whole line is kept. A non-numeric first
        ' or second line makes CDbl throw before the Try block opens.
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
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the date
                ' matches the rdate string built in each query.
                RecDate = CDate(RecDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        ' Single quotes are doubled because the year control is placed inside quoted SQL literals
        ' below.
        Dim YearCtl As String = Replace(Trim(BillPrefix), "'", "''")

        ' Finally closes file 1 even when a query or conversion fails partway through the receipt.
        Try
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        BookV = Trim(COM)
        If Len(BookV) <= 20 Then
            ' Centres names of up to 20 characters in 22 columns. For example, a 10-character name
            ' gets (22-10)/2 = 6 leading spaces. An odd difference such as 5.5 is rounded when
            ' converted for Space.
            PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(BookV)) / 2) & BookV & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "!" & " " & BookV & Chr(27) & "!" & Chr(1))
        End If
        BookV = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        X(0) = LSet(BookV, 26)
        ' Only the listed company codes print the tax number label. Every other code gets 20 blank
        ' columns, so the row width stays 46.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            X(1) = LSet("Tin No: 00000000000", 20)
        Else
            X(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(27) & "!" & Chr(14) & X(0) & X(1))
        BookV = IIf(Trim(area) = "", "", area & ", ") & city
        X(0) = LSet(BookV, 26)
        X(1) = LSet("Date  : " & Format((RecDate), "dd/MMM/yyyy"), 20)
        PrintLine(1, X(0) & X(1))
        X(0) = LSet("PHONE: " & phone, 26)
        X(1) = LSet("Billno: " & Trim(CStr(Ho)), 20)
        PrintLine(1, X(0) & X(1))
        Dim CLs(10) As String
        ' The customer is found through the first Outstanding row that matches the receipt and is
        ' not flagged de='Y'. If no row matches, the customer block is skipped and CompName stays
        ' unset, so "M/s. " prints with no name.
        CLs(0) = "Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "') "
        rep = SKDATA(CLs(0), MainCon)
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
        ' The settle mode from the file is overridden here. A Collection row flagged R gives CARD,
        ' otherwise one flagged Q gives CHEQUE, and with neither it is CASH.
        CLs(0) = "Select * from Collection S where refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'"
        rep = SKDATA(CLs(0), TranCon)
        If rep.Read = True Then
            SettleBy = "CARD"
            rep.Close()
        Else
            rep.Close()
            CLs(0) = "Select * from Collection S where refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'"
            rep = SKDATA(CLs(0), TranCon)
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
        ' Amount is the signed sum of Outstanding rows, with R rows added and other rows
        ' subtracted. Discount is the same signed sum over Collection rows flagged LS.
        CLs(0) = "Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' ) Discount from Outstanding S where refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' "
        rep = SKDATA(CLs(0), TranCon)
        ' A SUM over no matching rows still returns one row with a NULL Amount. That case shows
        ' "Invalid Entry" and leaves before the batch file is run.
        If rep.Read = True AndAlso Not rep!Amount Is DBNull.Value Then
            ' The printed figure includes the discount. For example, an Amount of 950 and a
            ' Discount of 50 print "Received Rs 1000.00 /-".
            BookV = Val(rep!Amount & "") + Val(rep!Discount & "")
            Dis = Val(rep!discount & "")
            BookV = "Received Rs " & Format(Val(BookV), "0.00") & " /-"
            PrintLine(1, BookV)
            BookV = Val(rep!Amount & "") + Val(rep!Discount & "")
            ' A negative total is made positive so the words are built from its size alone.
            If Val(BookV) < 0.0# Then
                BookV = Val(BookV) * -1
            End If
            BookV = "(" & SKPer.NoToWord(Val(BookV)) & ")"
            ' Long word text is split into two 46-column lines, and anything past 92 characters is
            ' dropped.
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
        ' RecIssNo1 is the RecIssNo of the earliest non-deleted Outstanding row with the same bill
        ' number, ordered by Rdate.
        CLs(0) = "Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=" & Val(BalW) & " and RecIssNo=" & Val(Ho) & " and yearcontrol='" & YearCtl & "' and isnull(de,'')<>'Y' and rdate='" & RecDate.ToString("dd/MMM/yyyy") & "' "
        rep = SKDATA(CLs(0), TranCon)
        r = 0
        Do Until rep.Read = False
            r = r + 1
            X(0) = LSet(r, 5)
            BookV = ""
            If Not (rep!RecIssNo1 Is System.DBNull.Value) Then BookV = rep!RecIssNo1 & ""
            ' The bill column joins the first two characters of billno, a dash and RecIssNo1
            ' padded to 11, giving 14 columns. For example, billno "AB123" with RecIssNo1 7 prints
            ' as "AB-7" followed by padding.
            X(1) = Mid(Trim(rep!billno & ""), 1, 2) & "-" & LSet(Trim(BookV), 14 - 3)
            BookV = ""
            If Not (rep!BillDate Is System.DBNull.Value) Then BookV = Format(rep!BillDate, "dd/MMM/yyyy")
            X(2) = LSet(Trim(BookV), 12)
            BookV = ""
            If Not (rep!Amount Is System.DBNull.Value) Then BookV = rep!Amount & ""
            ' R rows stay positive and all others are negated, matching the sign rule of the total
            ' query, so TTot agrees with its Amount.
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
        ' The Discount and Received lines appear only when a discount exists. Received is TTot +
        ' Dis, the same figure printed in the header.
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
        ' This control sequence is written after the trailing blank lines, so the printer acts on
        ' it only once the whole receipt has been sent.
        PrintLine(1, Chr(27) & Chr(105))
        Finally
            FileClose(1)
        End Try
        ' The batch file is created only when it is missing, so an existing SupSalPrint.Bat is run
        ' as it stands.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
NewPrint:
        ' Shell does not wait for the batch to finish. Each "Yes" jumps back and sends the same
        ' SupSales.txt again without rebuilding it.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus, False)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "A.Raman") = MsgBoxResult.Yes Then GoTo NewPrint

    End Sub

End Class
