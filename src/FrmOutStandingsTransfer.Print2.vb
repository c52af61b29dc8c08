' Prints a receipt for one collection entry. It reads five "label:value" lines from
' SupSalPrint.txt to get the reference number, receipt number, a year key and the receipt date. It
' then queries the customer, the payment mode, the totals and the settled bills. It writes a fixed
' 46-column text layout with printer escape sequences to SupSales.txt. Finally it sends that file
' to the printer through a batch file, repeating while the user asks for more copies.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub Print2()
        Dim TAMT As Double, BNO As Double, RDATE As DateTime, CUSNAME As String
        Dim ctr As Integer
        Dim sr As SqlDataReader
        Dim TOT As Double, CD As String, BD As String
        Dim lin(10) As String
        Dim BILLAMT As Double
        Dim PT As String, PV As String, TD As Double, disc As Double, RR As Date
        Dim PD As String
        PV = ""
        BILLAMT = 0 : PT = ""
        Dim Pmon As String : Pmon = ""
        ' Only the first five lines of the header file are used, in order: amount reference,
        ' receipt number, PT, year key, date. The value after the first colon is taken, and any
        ' later lines are ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        ctr = 0
        Do While Not EOF(1)
            ctr = ctr + 1
            ap = LineInput(1)
            If ctr = 1 Then
                TAMT = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ctr = 2 Then
                BNO = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ctr = 3 Then
                PT = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ctr = 4 Then
                Pmon = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf ctr = 5 Then
                RR = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Round-tripping through a date-only string drops any time part, so RDATE matches
                ' the rdate column in the queries below.
                RDATE = CDate(RR.ToString("dd/MMM/yyyy"))
            End If
        Loop

        FileClose(1)
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PV = Trim(COM)
        If Len(PV) <= 20 Then
            ' Centres company names of up to 20 characters in a 22-character field. For example, a
            ' 10-character name gets (22-10)/2 = 6 leading spaces. Longer names are printed
            ' unpadded.
            PrintLine(1, Chr(27) & "! " & Space((22 - Len(PV)) / 2) & PV & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "! " & PV & Chr(27) & "!" & Chr(1))
        End If
        PV = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        lin(0) = LSet(PV, 26)
        ' Only the listed company codes print the tax number. Other companies get 20 blanks so the
        ' two-column line keeps its width.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            lin(1) = LSet("Tin No: 33000000000", 20)
        Else
            lin(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1))
        PV = IIf(Trim(area) = "", "", area & ", ") & city
        lin(0) = LSet(PV, 26)
        lin(1) = LSet("Date  : " & Format(RDATE, "dd/MMM/yyyy"), 20)
        PrintLine(1, lin(0) & lin(1))
        lin(0) = LSet("PHONE: " & phone, 26)
        lin(1) = LSet("Billno: " & Trim(BNO), 20)
        PrintLine(1, lin(0) & lin(1))
        ' The customer is found through the first matching Outstanding row in the transaction
        ' database. The query runs on MainCon, so the table is qualified with TRANDB. Quotes in
        ' the year key are doubled before being embedded.
        sr = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "') ", MainCon)
        ' If no customer matches, the header block is skipped and CUSNAME stays empty for the
        ' "M/s." line later.
        If sr.Read Then
            PV = "----------------------------------------------"
            PrintLine(1, PV)
            PV = sr!cuscode & ""
            If Not Trim(PV) = "" Then
                ' Val turns a numeric-looking code such as "00125" into 125 before padding.
                PV = LSet(Val(Trim(PV)), 46)

                PrintLine(1, PV)
            End If
            PV = sr!cusname & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                CUSNAME = PV
                PrintLine(1, PV)
            End If
            PV = sr!doorno & " " & sr!add1 & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If
            PV = sr!add2 & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If

            PV = sr!add3 & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If

            PV = sr!area & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If

            ' A hyphen is inserted only when a pincode exists, giving "City-600001" or just
            ' "City".
            PV = sr!city & IIf(Trim(sr!pincode & "") = "", "", "-") & sr!pincode & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If
            PV = sr!phone & " " & sr!Cell & ""
            If Not Trim(PV) = "" Then
                PV = LSet(Trim(PV), 46)
                PrintLine(1, PV)
            End If
        End If
        sr.Close()
        PV = "----------------------------------------------"
        PrintLine(1, PV)
        ' Picks the payment mode from the Collection rows of this receipt. Flag R prints CARD,
        ' flag Q prints CHEQUE, and anything else prints CASH. The R check wins if both exist.
        sr = SKDATA("Select * from Collection S where refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If sr.Read Then
            PD = "CARD"
        Else
            sr.Close()
            sr = SKDATA("Select * from Collection S where refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If sr.Read Then
                PD = "CHEQUE"
            Else
                sr.Close()
                PD = "CASH"
            End If
        End If
        PV = "Receipt"
        ' (46 - 7) / 2 = 19.5 is formatted to a whole number of spaces to centre "Receipt" on the
        ' 46-column line.
        PV = Space(Format(((46 - Len(PV)) / 2), "0")) & PV
        PrintLine(1, PV)
        PV = "----------------------------------------------"
        PrintLine(1, PV)
        ReportPageNo = 0
        TOT = 0 : TD = 0 : disc = 0
        ' Amount is the Outstanding total with receipts (R) added and other entries subtracted.
        ' Discount is the same signed sum over Collection rows flagged LS. Both are filtered by
        ' the same reference, receipt number, year key and date.
        sr = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "' ) Discount from Outstanding S where refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "' ", TranCon)

        ' A null Amount means no Outstanding rows matched, which is handled by the Invalid Entry
        ' branch.
        If sr.Read AndAlso Not sr!Amount Is DBNull.Value Then
            ' The received figure includes the discount. For example, Amount 900 and Discount 100
            ' print "Received Rs 1000.00 /-".
            PV = Val(sr!Amount & "") + Val((sr!Discount & ""))
            disc = Val((sr!discount & ""))
            PV = "Received Rs " & Format(Val(PV), "0.00") & " /-"
            PrintLine(1, PV)
            PV = Val(sr!Amount & "") + Val((sr!Discount & ""))
            ' The amount in words is always given for the absolute value, so a net issue still
            ' reads as a positive sum.
            If Val(PV) < 0 Then PV = Val(PV) * -1
            PV = "(" & SKPer.NoToWord(Val(PV)) & ")"
            ' Words longer than 46 characters are split over two lines. Only the first 92
            ' characters are printed.
            If Len(Trim(PV)) > 46 Then
                PrintLine(1, Mid(Trim(PV), 1, 46))
                PrintLine(1, Mid(Trim(PV), 47, 46))
            Else
                PrintLine(1, PV)
            End If

            PV = "by " & PD & " from "
            PrintLine(1, PV)
            PrintLine(1, "M/s. " & CUSNAME)
            PV = "towards settlement of"
            PrintLine(1, PV)
            lin(0) = LSet("Sno.", 5)
            lin(1) = LSet("BillNo", 14)
            lin(2) = LSet("Date", 12)
            lin(3) = RSet("Amount", 15)
            PV = "----------------------------------------------"
            PrintLine(1, PV)
            PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1) & lin(2) & lin(3) & Chr(27) & "!" & Chr(1))
            PV = "----------------------------------------------"
            PrintLine(1, PV)
        Else
            ' With no matching amount, the partly written SupSales.txt is closed and no print is
            ' sent.
            MsgBox("Invalid Entry")
            sr.Close()
            FileClose(1)
            Exit Sub
        End If
        sr.Close()

        ' RecIssNo1 is the receipt number of the earliest non-deleted Outstanding entry for the
        ' same bill number. It is shown in place of this row's own number.
        sr = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=" & Val(TAMT) & " and RecIssNo=" & Val(BNO) & " and yearcontrol='" & Trim(Pmon).Replace("'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & RDATE.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ReportPageNo = 0
        Do While sr.Read = True
            ' ReportPageNo is reused here as the serial-number counter for the bill rows.
            ReportPageNo = ReportPageNo + 1
            lin(0) = LSet(ReportPageNo, 5)
            PV = ""
            If Not sr!RecIssNo1 Is DBNull.Value Then PV = sr!RecIssNo1 & ""

            ' The bill column is the first two characters of BillNo plus the earliest receipt
            ' number. For example, BillNo "SB123" with RecIssNo1 45 prints "SB-45".
            lin(1) = Mid(Trim(sr!Billno & ""), 1, 2) & "-" & LSet(Trim(PV), 11)
            PV = ""
            If Not sr!BillDate Is DBNull.Value Then PV = Format((sr!BillDate), "dd/MMM/yyyy")
            lin(2) = LSet(Trim(PV), 12)
            PV = ""
            If Not sr!Amount Is DBNull.Value Then PV = sr!Amount & ""
            ' Rows marked R keep their sign and all others are negated. TOT then matches the
            ' signed sum printed above, before discount.
            If UCase(Trim(sr!RecIss & "")) = "R" Then
            Else
                PV = Val(PV) * -1
            End If
            lin(3) = RSet(Format(Val(PV), "0.00"), 15)
            TOT = TOT + Val(PV)
            PV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1) & lin(2) & lin(3) & Chr(27) & "!" & Chr(1))
        Loop
        PV = "----------------------------------------------"
        PrintLine(1, PV)
        lin(0) = LSet("", 5)
        lin(1) = LSet("Total", 14)
        lin(2) = LSet("", 12)
        lin(3) = RSet(Format(Val(TOT), "0.00"), 15)
        PV = ""
        PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1) & lin(2) & lin(3) & Chr(27) & "!" & Chr(1))
        ' The discount and received lines appear only for a non-zero discount. Received is TOT
        ' plus discount, matching the "Received Rs" figure.
        If Not Val(disc) = 0 Then
            lin(0) = LSet("", 5)
            lin(1) = LSet("Discount", 14)
            lin(2) = LSet("", 12)
            lin(3) = RSet(Format(Val(disc), "0.00"), 15)
            PV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1) & lin(2) & lin(3) & Chr(27) & "!" & Chr(1))
            PV = "----------------------------------------------"
            PrintLine(1, PV)
            lin(0) = LSet("", 5)
            lin(1) = LSet("Received", 14)
            lin(2) = LSet("", 12)
            lin(3) = RSet(Format(Val(TOT) + Val(disc), "0.00"), 15)
            PV = ""
            PrintLine(1, Chr(27) & "!" & Chr(14) & lin(0) & lin(1) & lin(2) & lin(3) & Chr(27) & "!" & Chr(1))
        End If

        PV = "----------------------------------------------"
        PrintLine(1, PV)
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
        PrintLine(1, Chr(27) & "i")
        FileClose(1)
        ' The batch file is written only when it is absent, so an existing SupSalPrint.Bat is used
        ' as it stands. When written, it types SupSales.txt to the Prn device.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
' Each Yes runs the batch file again, sending another copy of the same output file. No is the
' default button, so pressing Enter stops.
LOOP1:
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "T.Raman") = MsgBoxResult.Yes Then GoTo LOOP1
    End Sub
End Class
