' Writes a settlement receipt for one bill to SupSales.txt and sends it to the printer through a
' batch file. The reference number, receipt number and date are read from SupSalPrint.txt, and
' every query filters on them together with yearcontrol, non-deleted rows and rdate. The customer
' block comes from MainCon, while the payment mode, totals and bill rows come from TranCon. If the
' amount query finds nothing, the receipt is abandoned and nothing is printed. Otherwise the batch
' file is run, and it is run again each time the user asks for another print.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form
    Private Sub Print3()
        Dim CusName As String
        Dim fromdate As Date
        Dim TilBill, CurBill As Double
        Dim TA1, total, RecAmt As Double
        Dim Sno As Integer
        Dim value(10) As String, Billdate As String, PaySts As String

        Dim ad As Double = 0

        Billdate = ""
        Dim CurYear As String = ""

        ' SupSalPrint.txt is read by line position: 1 reference number, 2 receipt number, 3
        ' Billdate, 4 yearcontrol, 5 receipt date. Each value is the text after the first colon,
        ' and lines past the fifth are ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim i As Integer = 0
        Do Until EOF(1)
            i = i + 1
            ap = LineInput(1)
            If i = 1 Then
                ' Assigning the text to a Double converts it implicitly, so a value that is not
                ' numeric throws before anything is printed.
                TilBill = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 2 Then
                CurBill = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 3 Then
                Billdate = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf i = 4 Then
                CurYear = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 5 Then
                Dim mdate As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' Converting the formatted string back into a Date drops any time of day, so rdate
                ' matches on the day alone.
                fromdate = mdate.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' Single quotes are doubled because CurYear is placed inside quoted SQL text.
        CurYear = Replace(CurYear, "'", "''")

        ' Output mode replaces any earlier receipt. Finally closes file number 1 even when a query
        ' throws.
        Try
        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        Dim ps As String = ""
        ps = Trim(COM)
        If Len(ps) <= 20 Then
            ' The title fits about 22 columns, so a 10-character name gets (22-10)/2 = 6 leading
            ' spaces.
            PrintLine(1, Chr(27) & "!" & " " & Space((22 - Len(ps)) / 2) & ps & Chr(27) & "!" & Chr(1))
        Else
            PrintLine(1, Chr(27) & "!" & " " & ps & Chr(27) & "!" & Chr(1))
        End If
        ps = IIf(Trim(add1) = "", "", add1 & ", ") & IIf(Trim(add2) = "", "", add2 & ",")
        value(0) = LSet(ps, 26)
        ' The Tin line is printed only for the listed company codes. Other codes get 20 blank
        ' columns, which keeps each line at 26 + 20 = 46 columns.
        If UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "HEADS" Or UCase(Trim(compcode)) = "GIRIS" Then
            value(1) = LSet("Tin No: 33000000000", 20)
        Else
            value(1) = LSet("", 20)
        End If
        PrintLine(1, Chr(18) & value(0) & value(1))

        ps = IIf(Trim(area) = "", "", area & ", ") & city
        value(0) = LSet(ps, 26)
        value(1) = LSet("Date  : " & Format(fromdate, "dd/MMM/yyyy"), 20)
        PrintLine(1, value(0) & value(1))

        value(0) = LSet("PHONE: " & phone, 26)
        value(1) = LSet("Billno: " & Trim(CurBill), 20)
        PrintLine(1, value(0) & value(1))

        ' The customer code comes from the first matching Outstanding row in TRANDB, but the
        ' customer row is read over MainCon. If nothing matches, the block is skipped and CusName
        ' stays empty.
        cmdstr = "Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "') "
        Dim tr2 As SqlDataReader = SKDATA(cmdstr, MainCon)
        If tr2.Read Then
            ps = "----------------------------------------------"
            PrintLine(1, ps)
            ps = tr2("cuscode") & ""
            If Not Trim(ps) = "" Then
                ' Val drops leading zeros, so "00123" prints as 123.
                ps = LSet(Val(Trim(ps)), 46)
                PrintLine(1, ps)
            End If
            ps = tr2("cusname") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                CusName = ps

                PrintLine(1, ps)
            End If
            ps = tr2("doorno") & " " & tr2("add1") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If
            ps = tr2("add2") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If
            ps = tr2("add3") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If

            ps = tr2("area") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If
            ps = tr2("city") & IIf(Trim(tr2("pincode") & "") = "", "", "-") & tr2("pincode") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If
            ps = tr2("phone") & " " & tr2("cell") & ""
            If Not Trim(ps) = "" Then
                ps = LSet(Trim(ps), 46)
                PrintLine(1, ps)
            End If

        End If
        tr2.Close()
        ps = "----------------------------------------------"
        PrintLine(1, ps)
        ' The mode checks flag R before flag Q. CARD wins when both exist, and CASH is used when
        ' neither is found.
        cmdstr = "Select * from Collection S where refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'"
        tr2 = SKDATA(cmdstr, TranCon)
        If tr2.Read Then
            PaySts = "CARD"
            tr2.Close()
        Else
            tr2.Close()
            cmdstr = "Select * from Collection S where refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'"
            tr2 = SKDATA(cmdstr, TranCon)
            If tr2.Read Then
                PaySts = "CHEQUE"
                tr2.Close()
            Else
                tr2.Close()
                PaySts = "CASH"
            End If
        End If
        ps = "Receipt"
        ' 46 minus the 7 letters of "Receipt", halved, gives roughly 20 leading spaces, which
        ' centres the word.
        ps = Space(Format((46 - Len(ps)) / 2, "0")) & ps
        PrintLine(1, ps)
        ps = "----------------------------------------------"
        PrintLine(1, ps)

        Sno = 0 : RecAmt = 0 : total = 0 : TA1 = 0
        ' Receipt rows add and issue rows subtract. The discount is the same net sum over 'LS'
        ' collections. An amount of 950 with a discount of 50 prints "Received Rs 1000.00".
        cmdstr = "Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "' ) Discount " & " from Outstanding S where refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "' "
        tr2 = SKDATA(cmdstr, TranCon)
        ' SUM returns NULL when no rows match, so that case takes the Invalid Entry branch.
        If tr2.Read AndAlso Not tr2("Amount") Is DBNull.Value Then
            ps = Val(tr2("Amount") & "") + Val(tr2("Discount") & "")
            TA1 = Val(tr2("discount") & "")
            ps = "Received Rs " & Format(Val(ps), "0.00") & " /-"
            PrintLine(1, ps)
            ps = Val(tr2("Amount") & "") + Val(tr2("Discount") & "")
            ' The words show only the amount's size. A negative total keeps its sign in the
            ' figures only.
            If Val(ps) < 0 Then ps = Val(ps) * -1
            ps = "(" & SKPer.NoToWord(Val(ps)) & ")"
            ' The words wrap at 46 columns onto at most two lines, so any text past 92 characters
            ' is not printed.
            If Len(Trim(ps)) > 46 Then
                PrintLine(1, Mid(Trim(ps), 1, 46))
                PrintLine(1, Mid(Trim(ps), 47, 46))
            Else
                PrintLine(1, ps)
            End If
            ps = "by " & PaySts & " from "
            PrintLine(1, ps)
            PrintLine(1, "M/s. " & CusName)
            ps = "towards settlement of"
            PrintLine(1, ps)
            value(0) = LSet("Sno.", 5)
            value(1) = LSet("BillNo", 14)
            value(2) = LSet("Date", 12)
            value(3) = RSet("Amount", 15)

            ps = "----------------------------------------------"
            PrintLine(1, ps)
            PrintLine(1, value(0) & value(1) & value(2) & value(3))
            ps = "----------------------------------------------"
            PrintLine(1, ps)
        Else
            ' The partly written file is closed and the method returns before the batch file runs,
            ' so nothing is sent to the printer.
            MsgBox("Invalid Entry")
            tr2.Close()
            FileClose(1)
            Exit Sub
        End If
        tr2.Close()
        ' RecIssNo1 is the receipt/issue number of the earliest non-deleted row for the same bill,
        ' ordered by Rdate.
        cmdstr = "Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate) RecIssNo1,* from Outstanding S where refno=" & Val(TilBill) & " and RecIssNo=" & Val(CurBill) & " and yearcontrol='" & Trim(CurYear) & "' and isnull(de,'')<>'Y' and rdate='" & fromdate.ToString("dd/MMM/yyyy") & "' "
        tr2 = SKDATA(cmdstr, TranCon)
        Sno = 0
        Do While tr2.Read
            Sno = Sno + 1
            value(0) = LSet(Sno, 5)
            ps = ""
            If Not tr2("RecIssNo1") Is DBNull.Value Then
                ps = tr2("RecIssNo1") & ""
            End If
            ' The BillNo column shows RecIssNo1 alone, trimmed and padded to 14 columns.
            value(1) = LSet(Trim(ps), 14)
            ps = ""
            If Not tr2("BillDate") Is DBNull.Value Then
                ps = Format(tr2("BillDate"), "dd/MMM/yyyy")
            End If

            value(2) = LSet(Trim(ps), 12)
            ps = ""
            If Not tr2("Amount") Is DBNull.Value Then
                ps = tr2("Amount") & ""

            End If
            ' Issue rows are negated so that RecAmt nets the same way as the amount query above.
            If UCase(Trim(tr2("RecIss") & "")) = "R" Then
            Else
                ps = Val(ps) * -1
            End If
            value(3) = RSet(Format(Val(ps), "0.00"), 15)
            RecAmt = RecAmt + Val(ps)
            ps = ""
            PrintLine(1, value(0) & value(1) & value(2) & value(3))
        Loop
        tr2.Close()
        ps = "----------------------------------------------"
        PrintLine(1, ps)


        value(0) = LSet("", 5)
        value(1) = LSet("Total", 14)
        value(2) = LSet("", 12)
        value(3) = RSet(Format(Val(RecAmt), "0.00"), 15)
        ps = ""
        PrintLine(1, value(0) & value(1) & value(2) & value(3))
        ' The Discount and Received lines appear only when the 'LS' net is nonzero.
        If Not Val(TA1) = 0 Then
            value(0) = LSet("", 5)
            value(1) = LSet("Discount", 14)
            value(2) = LSet("", 12)
            value(3) = RSet(Format(Val(TA1), "0.00"), 15)
            ps = ""
            PrintLine(1, value(0) & value(1) & value(2) & value(3))

            ps = "----------------------------------------------"
            PrintLine(1, ps)

            value(0) = LSet("", 5)
            value(1) = LSet("Received", 14)
            value(2) = LSet("", 12)
            ' Total plus discount gives the same figure as the "Received Rs" line.
            value(3) = RSet(Format(Val(RecAmt) + Val(TA1), "0.00"), 15)
            ps = ""
            PrintLine(1, value(0) & value(1) & value(2) & value(3))
        End If
        ps = "----------------------------------------------"
        PrintLine(1, ps)
        ' The blank lines feed the printed part past the tear edge before the signatures and the
        ' cut.
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, "Receiver's Signature      Cashier's Signature ")
        PrintLine(1, " ")
        PrintLine(1, " ")
        PrintLine(1, ".")
        ' ESC i is the cutter command on ESC/POS printers.
        PrintLine(1, Chr(27) & "i")
        Finally
            FileClose(1)
        End Try
        ' The batch file is written only when it is missing, so an existing one is reused as it
        ' is.
        If Dir(SKCurDir & "\SupSalPrint.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
line3:

        ' Shell returns without waiting for the batch file, and each reprint sends the same
        ' SupSales.txt again without rebuilding it.
        Shell("""" & SKCurDir & "\SupSalPrint.Bat""")
        ' DefaultButton2 makes No the default, so pressing Enter ends the reprints.
        If MsgBox("Do You Want Another Print", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "A.Example") = MsgBoxResult.Yes Then GoTo line3
    End Sub
End Class
