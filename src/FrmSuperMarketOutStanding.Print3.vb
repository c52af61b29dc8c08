' Builds a plain-text receipt for one outstanding-collection entry and sends it to the printer.
' Print3 reads the receipt keys from a small parameter file, then queries the customer,
' Outstanding and Collection tables with those same keys to fill a shop header, a customer block,
' the payment mode, the amount in words and a table of settled bills. Every line goes to a second
' text file in fixed 46-column layouts with printer escape sequences. A batch file copies that
' file to the printer and can be rerun for extra copies.
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form
    Private Sub Print3()
        Dim cn As String, adate As Date
        Dim t1 As Double, t2 As Double, disc As Double
        Dim st1 As Double, bt1 As Double, cnt As Integer
        Dim rd1 As SqlDataReader
        Dim tot1 As Double
        Dim aa As String, payMode As String
        Dim WorkArray() As String
        Dim lbTable As String = ""
        ReDim WorkArray(10)

        tot1 = 0
        aa = ""
        Dim yCnt As String = ""
        ' Only the first five lines of the parameter file are used, each keeping the text after
        ' its first colon: reference number, receipt number, an unused value, year control and
        ' date. For example, "Billno:125" yields "125". A line with no colon is kept whole,
        ' because InStr returns 0 and Mid then starts at 1.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        cnt = 0
        Do Until EOF(1)
            cnt = cnt + 1
            ap = LineInput(1)
            If cnt = 1 Then
                bt1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf cnt = 2 Then
                st1 = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf cnt = 3 Then
                aa = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf cnt = 4 Then
                yCnt = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf cnt = 5 Then
                Dim dtDate As Date = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' The date is re-parsed from its "dd/MMM/yyyy" text, which drops any time part so
                ' the rdate filters below compare whole days.
                adate = CDate(dtDate.ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)

        ' File number 1 is reused for the output file, so this must come after the FileClose
        ' above.
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        lbTable = Trim(COM)
        If Len(lbTable) <= 20 Then
            ' Names of up to 20 characters are centred in a 22-character field. For example, a
            ' 10-character name gets (22-10)/2 = 6 leading spaces. Longer names are printed as
            ' they are.
            PrintLine(1, Chr(27) + "!" & " " & Space((22 - Len(lbTable)) / 2) & lbTable & Chr(27) + "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) + "!" & " " & lbTable & Chr(27) + "!" & Chr(1))
        End If

        lbTable = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 + ",")
        WorkArray(0) = LSet(lbTable, 26)
        ' Only these company codes print the tax-number text. Other codes get 20 blanks, so every
        ' header row keeps its 26+20 = 46-column width.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            WorkArray(1) = LSet("Tin No: 33000000000", 20)
        Else
            WorkArray(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(18) & WorkArray(0) & WorkArray(1))
        lbTable = IIf(Trim(area) = "", "", area + ", ") & city
        WorkArray(0) = LSet(lbTable, 26)
        WorkArray(1) = LSet("Date  : " & Format(adate, "dd/MMM/yyyy"), 20)
        PrintLine(1, WorkArray(0) & WorkArray(1))
        WorkArray(0) = LSet("PHONE: " & phone, 26)
        WorkArray(1) = LSet("Billno: " & Trim(st1), 20)
        PrintLine(1, WorkArray(0) & WorkArray(1))

        ' The customer is taken from the first non-deleted Outstanding row that matches all four
        ' receipt keys. If no row matches, the customer block is skipped and cn stays unset, so
        ' the "M/s." line later prints with no name.
        rd1 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        If rd1.Read Then
            lbTable = "----------------------------------------------"
            PrintLine(1, lbTable)

            lbTable = rd1("cuscode") & ""
            If Trim(lbTable) <> "" Then
                ' The code is printed through Val, so leading zeros are dropped: "00123" prints as
                ' 123.
                lbTable = LSet(Val(Trim(lbTable)), 46)
                PrintLine(1, lbTable)
            End If
            lbTable = rd1("cusname") & ""

            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                cn = lbTable
                PrintLine(1, lbTable)
            End If

            lbTable = rd1("doorno") & " " & rd1("add1") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

            lbTable = rd1("add2") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

            lbTable = rd1("add3") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

            lbTable = rd1("area") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

            ' The hyphen is added only when a pincode exists, giving "city-pincode" or just the
            ' city.
            lbTable = rd1("city") & "" & IIf(Trim(rd1("pincode") & "") = "", "", "-") & rd1("pincode") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

            lbTable = rd1("phone") & " " & rd1("cell") & ""
            If Trim(lbTable) <> "" Then
                lbTable = LSet(Trim(lbTable), 46)
                PrintLine(1, lbTable)
            End If

        End If
        rd1.Close()

        lbTable = "----------------------------------------------"
        PrintLine(1, lbTable)

        ' Card is checked first, so a receipt with both an R-flagged and a Q-flagged collection
        ' row prints as CARD. A receipt with neither prints as CASH.
        If GetRecord("Select * from Collection S where refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon) Then
            payMode = "CARD"
        ElseIf GetRecord("Select * from Collection S where refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon) Then
            payMode = "CHEQUE"
        Else
            payMode = "CASH"
        End If

        lbTable = "Receipt"
        ' (46-7)/2 = 19.5 is turned into a whole count of spaces by Format, which centres
        ' "Receipt" on the 46-column line.
        lbTable = Space(Format((46 - Len(lbTable)) / 2, "0")) & lbTable
        PrintLine(1, lbTable)
        lbTable = "----------------------------------------------"
        PrintLine(1, lbTable)
        SlNo = 0
        t1 = 0
        t2 = 0
        disc = 0

        ' Amount is the net of the matching Outstanding rows, with R rows added and all others
        ' subtracted. Discount is the same net taken over the LS-flagged Collection rows. The
        ' printed received figure is their sum. For example, Amount 950 and Discount 50 print
        ' "Received Rs 1000.00 /-".
        rd1 = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "' ) Discount " & _
       " from Outstanding S where refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ' When nothing matches, the sum comes back as DBNull. In that case the message is shown
        ' and the output file is closed, and the routine leaves before the batch file runs.
        If rd1.Read AndAlso Not rd1("Amount") Is DBNull.Value Then
            lbTable = Val((rd1("Amount") & "")) + Val((rd1("Discount") & ""))
            disc = Val((rd1("discount") & ""))
            lbTable = "Received Rs " & Format(Val(lbTable), "0.00") & " /-"
            PrintLine(1, lbTable)
            lbTable = Val((rd1("Amount") & "")) + Val((rd1("Discount") & ""))
            ' The words are built from the absolute value, so a negative net still reads as a
            ' positive sum.
            If Val(lbTable) < 0 Then
                lbTable = Val(lbTable) * -1
            End If
            lbTable = "(" & SKPer.NoToWord(Val(lbTable)) & ")"
            ' The amount in words is split into at most two 46-character lines, so any text past
            ' 92 characters is not printed.
            If Len(Trim(lbTable)) > 46 Then
                PrintLine(1, Mid(Trim(lbTable), 1, 46))
                PrintLine(1, Mid(Trim(lbTable), 47, 46))
            Else
                PrintLine(1, lbTable)
            End If

            lbTable = "by " & payMode & " from "
            PrintLine(1, lbTable)
            PrintLine(1, "M/s. " & cn)
            lbTable = "towards settlement of"
            PrintLine(1, lbTable)
            WorkArray(0) = LSet("Sno.", 5)
            WorkArray(1) = LSet("BillNo", 14)
            WorkArray(2) = LSet("Date", 12)
            WorkArray(3) = RSet("Amount", 15)

            lbTable = "----------------------------------------------"
            PrintLine(1, lbTable)
            PrintLine(1, WorkArray(0) & WorkArray(1) & WorkArray(2) & WorkArray(3))
            lbTable = "----------------------------------------------"
            PrintLine(1, lbTable)

        Else
            MsgBox("Invalid Entry")
            rd1.Close()
            FileClose(1)
            Exit Sub
        End If
        rd1.Close()
        ' Each matching Outstanding row becomes one table row. RecIssNo1 is the receipt number of
        ' the earliest non-deleted Outstanding row with the same BillNo, and it is what the BillNo
        ' column shows.
        rd1 = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=" & Val(bt1) & " and RecIssNo=" & Val(st1) & " and yearcontrol='" & Replace(Trim(yCnt), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & adate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        SlNo = 0
        Do While rd1.Read
            SlNo = SlNo + 1
            WorkArray(0) = LSet(SlNo, 5)
            lbTable = ""
            If (rd1("RecIssNo1") Is DBNull.Value) = False Then
                lbTable = rd1("RecIssNo1") & ""
            End If
            WorkArray(1) = LSet(Trim(lbTable), 14)
            lbTable = ""
            If (rd1("BillDate") Is DBNull.Value) = False Then
                lbTable = Format(rd1("BillDate"), "dd/MMM/yyyy")
            End If
            WorkArray(2) = LSet(Trim(lbTable), 12)
            lbTable = ""
            If (rd1("Amount") Is DBNull.Value) = False Then
                lbTable = rd1("Amount") & ""
            End If
            ' R rows keep their sign and all others are negated, so t1 is the same signed net as
            ' the Amount column of the earlier query.
            If UCase(Trim(rd1("RecIss") & "")) = "R" Then
            Else
                lbTable = Val(lbTable) * -1
            End If
            ' The column widths 5+14+12+15 add up to the 46-character divider width.
            WorkArray(3) = RSet(Format(Val(lbTable), "0.00"), 15)
            t1 = t1 + Val(lbTable)
            lbTable = ""
            PrintLine(1, WorkArray(0) & WorkArray(1) & WorkArray(2) & WorkArray(3))
        Loop
        rd1.Close()


        lbTable = "----------------------------------------------"
        PrintLine(1, lbTable)
        WorkArray(0) = LSet("", 5)
        WorkArray(1) = LSet("Total", 14)
        WorkArray(2) = LSet("", 12)
        WorkArray(3) = RSet(Format(Val(t1), "0.00"), 15)
        lbTable = ""
        PrintLine(1, WorkArray(0) & WorkArray(1) & WorkArray(2) & WorkArray(3))

        ' The Discount and Received rows appear only when the discount is nonzero. Received is t1
        ' + disc. For example, a total of 950 and a discount of 50 give 1000.00.
        If Val(disc) <> 0 Then
            WorkArray(0) = LSet("", 5)
            WorkArray(1) = LSet("Discount", 14)
            WorkArray(2) = LSet("", 12)
            WorkArray(3) = RSet(Format(Val(disc), "0.00"), 15)
            lbTable = ""
            PrintLine(1, WorkArray(0) & WorkArray(1) & WorkArray(2) & WorkArray(3))
            lbTable = "----------------------------------------------"
            PrintLine(1, lbTable)
            WorkArray(0) = LSet("", 5)
            WorkArray(1) = LSet("Received", 14)
            WorkArray(2) = LSet("", 12)
            WorkArray(3) = RSet(Format(Val(t1) + Val(disc), "0.00"), 15)
            lbTable = ""
            PrintLine(1, WorkArray(0) & WorkArray(1) & WorkArray(2) & WorkArray(3))
        End If

        lbTable = "----------------------------------------------"
        PrintLine(1, lbTable)
        PrintLine(1, " ")
        PrintLine(1, " ")

        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, "Receiver's Signature      Cashier's Signature ")

        PrintLine(1, " ")

        PrintLine(1, " ")

        ' The blank lines and the "." feed the paper past the signature line before the closing
        ' escape sequence.
        PrintLine(1, ".")
        PrintLine(1, Chr(27) & "i")
        FileClose(1)
        ' The batch file is written only when it does not exist yet, and an existing one is reused
        ' unchanged. It types the output file to the Prn device.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
Print1:
        ' Each Yes answer jumps back here and reruns the batch file, which reprints the same
        ' output file without querying the database again.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", vbMinimizedFocus)
        If MsgBox("Do You Want Another Print", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then GoTo Print1

    End Sub
End Class
