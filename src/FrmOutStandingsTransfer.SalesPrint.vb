' Builds a plain-text receipt for one collection entry and sends it to the printer. SalesPrint
' reads five header values from SupSalPrint.txt: reference number, receipt number, remark, year
' control and date. It then writes SupSales.txt with the company heading, the customer's details,
' the payment mode, the amount in figures and words, one line per outstanding row, totals and the
' customer's balance. Every receipt query filters on the same reference, receipt number, year
' control and date, and skips rows whose de is 'Y'. A batch file copies the output to the printer
' each time the user confirms.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub SalesPrint()

        Dim B As Double, BL As Double, CCb As Double, BK() As String, Remark As String, PayMode As String
        Dim Bal As Double, YearCtrl As String
        Dim C2 As String = ""
        Dim CB As Double = 0
        Dim CusName As String, AccDate As Date, Refno As Double, BI As Double, RecIss1 As Integer
        Dim CD As Date
        ' BK holds the fixed-width column pieces of each printed line. It has eleven slots, but
        ' only BK(0) to BK(3) are ever filled.
        BK = New String(10) {}
        Bal = 0 : Remark = "" : YearCtrl = ""
        Dim Rs As SqlDataReader
        ' File number 1 is reused in turn for this input, the receipt output and the batch file,
        ' so each use must close it before the next FileOpen.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        RecIss1 = 0
        While Not EOF(1)
            RecIss1 = RecIss1 + 1
            ap = LineInput(1)
            If RecIss1 = 1 Then
                ' Each value is the text after the first colon, so "Ref:125" gives 125. A line
                ' without a colon is taken whole, because InStr returns 0. Text that is not
                ' numeric makes this Double conversion throw.
                Refno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 2 Then
                BI = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 3 Then
                Remark = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 4 Then
                YearCtrl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf RecIss1 = 5 Then
                CD = Mid(ap, InStr(1, ap, ":") + 1)
                ' Converting through the dd/MMM/yyyy text drops any time part of the date.
                AccDate = CD.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose({1})

        ' Output mode truncates SupSales.txt, so each run starts a fresh receipt.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        C2 = Trim(COM)
        ' The name is centred by padding 18 minus half its length. For example, a 10-character
        ' name gets 13 spaces. A name over 37 characters gets no padding.
        PrintLine(1, Space(Math.Max(0, CInt(Format((18 - (Len(Trim(C2)) / 2)), "0")))) & Chr(27) & "!" & " " & Trim(C2) & Chr(27) & "!" & Chr(2))
        ' Each of add1 and add2 is skipped when blank. LSet then pads or cuts the text to 26
        ' characters so the right-hand column starts at a fixed position.
        C2 = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        ' Only these company codes print the tax-number text. Other codes get 20 blanks so the
        ' line width stays the same.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            BK(1) = Microsoft.VisualBasic.LSet("Tin No: 33000000000", 20)
        Else
            BK(1) = Microsoft.VisualBasic.LSet("", 20)
        End If
        PrintLine(1, Chr(27) & Chr(14) & BK(0) & Space(1) & BK(1))
        C2 = IIf(Trim(area) = "", "", area & ", ") & city
        BK(0) = Microsoft.VisualBasic.LSet(C2, 26)
        BK(1) = Microsoft.VisualBasic.LSet("Date  : " & Format((AccDate), "dd/MMM/yyyy"), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' For these company codes the phone is left out but the 26-character width is kept.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Then
            BK(0) = Microsoft.VisualBasic.LSet("", 26)
        Else
            BK(0) = Microsoft.VisualBasic.LSet("PHONE: " & phone, 26)
        End If
        BK(1) = Microsoft.VisualBasic.LSet("Billno: " & Trim(BI), 20)
        PrintLine(1, BK(0) & Space(1) & BK(1))
        ' The customer is found through the first outstanding row of this receipt in the TRANDB
        ' database. If there is none, no customer block prints, CusName stays empty and CB stays
        ' 0.
        Rs = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "') ", MainCon)

        If Rs.Read Then
            C2 = "----------------------------------------------"
            PrintLine(1, C2)
            C2 = Rs("cuscode") & ""
            ' CB keeps the customer code for the balance query near the end.
            CB = Val(C2)
            If Trim(C2) <> "" Then
                ' Val prints the code without leading zeros, so "00123" becomes 123.
                C2 = Microsoft.VisualBasic.LSet(Val(Trim(C2)), 46)
                PrintLine(1, C2)
            End If
            C2 = Rs("cusname") & ""
            If Trim(C2) <> "" Then
                C2 = Microsoft.VisualBasic.LSet(Trim(C2), 46)
                CusName = C2
                PrintLine(1, C2)
            End If
            ' Each address part prints only when it is non-blank, so missing fields leave no empty
            ' lines.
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
            ' The hyphen is added only when a pincode exists: city "X" with pincode "123" gives
            ' "X-123", and "X" alone stays "X".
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
        ' CARD is chosen when a Collection row with flag 'R' exists, and it is checked first.
        ' CHEQUE needs flag 'Q'. Anything else is CASH. When both flags exist, CARD wins.
        Rs = SKDATA("Select * from Collection S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If Rs.Read Then
            PayMode = "CARD" : Rs.Close()
        Else
            Rs.Close()
            Rs = SKDATA("Select * from Collection S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If Rs.Read Then
                PayMode = "CHEQUE" : Rs.Close()
            Else
                Rs.Close() : PayMode = "CASH"
            End If
        End If
        C2 = "Receipt"
        ' The centring pad is (46 - 7) / 2 = 19.5 for "Receipt", formatted to a whole number of
        ' spaces.
        C2 = Space(Format(((46 - Len(C2)) / 2), "0")) & C2
        PrintLine(1, C2)
        C2 = "----------------------------------------------"
        PrintLine(1, C2)
        r = 0 : B = 0 : BL = 0 : CCb = 0
        ' Outstanding amounts add when RecIss is 'R' and subtract otherwise. Discount is the same
        ' signed sum over Collection rows with flag 'LS'. HAVING count(*)>0 returns no row when no
        ' outstanding rows match, so the Else branch runs.
        Rs = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "' ) Discount " & _
        " from Outstanding S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "' having count(*)>0", TranCon)
        If Rs.Read Then
            ' A SUM over no matching rows holds NULL; appending "" and
            ' applying Val turns those NULLs into 0.
            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            ' CCb keeps the discount for the Discount and Received lines after the bill table.
            CCb = Val(Rs("discount") & "")
            ' Amount 900 with discount 100 prints "Received Rs 1000.00 /-".
            C2 = "Received Rs " & Format(Val(C2), "0.00") & " /-"
            PrintLine(1, C2)

            C2 = Val((Rs("Amount") & "")) + Val((Rs("Discount") & ""))
            ' The sign is dropped so a negative total still reads as a positive amount in words.
            If Val(C2) < 0 Then C2 = Val(C2) * -1
            C2 = "(" & SKPer.NoToWord(Val(C2)) & ")"
            ' Words longer than 46 characters go onto two 46-character lines. Anything past 92
            ' characters is not printed.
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
            ' The header lines already written stay in SupSales.txt, but no batch file is made and
            ' nothing is printed.
            MsgBox("Invalid Entry")
            Rs.Close()
            FileClose({1})
            Exit Sub
        End If
        Rs.Close()
        ' RecIssNo1 is the RecIssNo of the earliest non-deleted outstanding row with the same
        ' BillNo, ordered by Rdate, updated and uptime. It fills the BillNo column.
        Rs = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime ) RecIssNo1,* from Outstanding S where refno=" & Val(Refno) & " and RecIssNo=" & Val(BI) & " and yearcontrol='" & Replace(Trim(YearCtrl), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & AccDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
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
            ' Rows with RecIss 'R' keep their sign and others are negated, matching the earlier
            ' sum. Rows of R 500 and another of 200 print 500.00 and -200.00 and total 300.00.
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
        ' Discount and Received lines print only for a non-zero discount. Received is B + CCb, so
        ' it matches the amount printed in figures above.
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
        ' The balance covers every non-deleted outstanding row of the customer up to and including
        ' the receipt date. When no customer was found, CB is 0 and the query uses CusCode=0.
        Rs = SKDATA("Select sum(case when RecIss='R' then Amount else -Amount end) Amount from OutStanding S where CusCode=" & Val(CB) & " and isnull(de,'')<>'Y' and rdate<='" & AccDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        If Rs.Read Then
            B = Val(Rs("Amount") & "")
            ' A zero balance prints no Balance line.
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
        ' Printer control sequences wrap the signature line and switch the print mode before and
        ' after it.
        PrintLine(1, Chr(27) & "!" & Chr(14) & "Receiver's Signature      Cashier's Signature " & Chr(27) & "!" & Chr(1))
        PrintLine(1, " ") : PrintLine(1, " ")
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        FileClose({1})
        ' The batch file is written only when it does not exist yet; later runs reuse it. Its
        ' "type ... >Prn" line copies the receipt text to the printer device.
        If Dir(SKCurDir & "\SupSalPrint.Bat") = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit") : FileClose({1})
        End If
        ' Each Yes runs the batch again, printing another copy. The default button is No. Shell
        ' returns without waiting for the copy to finish.
        Do While MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = vbYes
            Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
        Loop
    End Sub

End Class
