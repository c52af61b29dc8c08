' Prints one outstanding receipt page from the five receipt keys stored in SupSalPrint.txt. The
' keys are the reference number, receipt number, year control and date. They filter every query
' the page runs: the customer, the payment mode, the receipt total with its discount, and the bill
' rows it settles. Each line's vertical position is FSize * 20 + RowHeight, so FSize works as a
' row counter that the drawing steps move forward, and in one place reset. FS5 is the single
' working font, and SwapFont replaces it so the previous font is disposed first. If no receipt
' amount is found, the page stops after the bill number and date.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds the whole receipt in one call. It reads the keys, draws the header on the left and
    ''' the customer block on the right, picks a payment narration, then prints the amount, the
    ''' amount in words and the bill table.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim CenExc As String = ""
        Dim FSize As Integer = 0
        Dim FS5 As Font = New Drawing.Font("Lucida Console", 10, FontStyle.Bold)
        Dim ARGLin(10) As String
        Dim Mydr As SqlDataReader
        Dim MultiLineCode As Boolean = False
        Dim AcGrName As String
        Dim tupno As Double
        Dim RecIssNo As Double = 0
        Dim BillNo As Double
        Dim BillDate As Date
        Dim Y As String = ""
        Dim YearContol As String = ""
        Dim Txp As Double
        Dim k As Integer
        Dim RowHeight As Integer = 30
        Dim LeftMargin As Integer = 60
        ' Each line of the file is expected to look like "label:value". Only the first five lines
        ' are used, in order: reference number, bill number, Y, year control and date. The value
        ' is everything after the first colon. When a line has no colon, InStr gives 0 and Mid
        ' starts at 1, so the whole line is taken.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim Ncnt As Integer = 0
        Do While Not EOF(1)
            Ncnt = Ncnt + 1
            ap = LineInput(1)
            If Ncnt = 1 Then
                tupno = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ncnt = 2 Then
                BillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ncnt = 3 Then
                Y = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ncnt = 4 Then
                YearContol = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Ncnt = 5 Then
                Dim DTP As Date
                DTP = Mid(ap, InStr(1, ap, ":") + 1)
                ' Going through the "dd/MMM/yyyy" text and back to a Date drops any time of day.
                ' The later rdate comparisons then match on the date alone.
                BillDate = DTP.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)
        ' Single quotes are doubled so the year control can sit inside the quoted SQL literals
        ' below.
        YearContol = Replace(YearContol, "'", "''")
        ' FSize 10 puts the BillNo line at y = 10 * 20 + 30 = 230. The date line follows at 250.
        FSize = 6
        FSize = FSize + 4
        CenExc = "BillNo      : " & BillNo
        e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, LeftMargin + 10, (FSize * 20) + RowHeight)
        FSize = FSize + 1
        CenExc = "Bill Date   : " & Format(BillDate, "dd/MMM/yyyy")
        e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, LeftMargin + 10, (FSize * 20) + RowHeight)
        FSize = FSize + 1
        FSize = FSize + 1
        ' Resetting to 6 starts the customer block at the same height as the header, but at x =
        ' LeftMargin + 350. After the +4 below, the customer name lands on row 10 beside the
        ' BillNo line.
        FSize = 6

        Dim CMd As SqlDataReader
        ' The customer is found through the first Outstanding row that matches all five receipt
        ' keys. This query runs on MainCon, while the receipt queries run on TranCon.
        CMd = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        Dim CName As String = ""
        If CMd.Read Then

            ' SwapFont returns the new font and disposes the old one, so FS5 must always be
            ' reassigned from its result.
            FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 12, FontStyle.Bold))
            FSize = FSize + 4
            CenExc = "Mr/Ms : " & CMd.Item("Cusname") & ""
            CName = CenExc
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, LeftMargin + 350, (FSize * 20) + RowHeight)
            FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 9, FontStyle.Bold))
            CenExc = Trim(CMd.Item("Cof") & "")
            If Not Trim(CenExc) = "" Then
                FSize = FSize + 1
                ' The address lines use the font of the TxtAmount box on the form, not FS5.
                e.Graphics.DrawString(CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
            ' Door number, add1 and add2 are each left out when blank, and otherwise followed by a
            ' comma. The whole line is skipped if all three are blank.
            CenExc = IIf(Trim(CMd.Item("DoorNo") & "") = "", "", Trim(CMd.Item("DoorNo") & "") & ",") & IIf(Trim(CMd.Item("add1") & "") = "", "", CMd.Item("add1") & "" & ", ") & IIf(Trim(CMd.Item("add2") & "") = "", "", CMd.Item("add2") & "" & ", ")
            If Not Trim(CenExc) = "" Then
                FSize = FSize + 1
                e.Graphics.DrawString(CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
            CenExc = Trim(CMd.Item("add3") & "")
            If Not Trim(CenExc) = "" Then
                FSize = FSize + 1
                e.Graphics.DrawString(CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
            CenExc = IIf(Trim(CMd.Item("area") & "") = "", "", CMd.Item("area") & "" & ", ") & (CMd.Item("city") & "") & "-" & (CMd.Item("Pincode") & "")
            ' With area, city and pincode all blank the text is just "-", so that case is skipped
            ' as well.
            If Not Trim(CenExc) = "" And Not Trim(CenExc) = "-" Then
                FSize = FSize + 1
                e.Graphics.DrawString(CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
            CenExc = CMd.Item("Cell") & ""
            If Not Trim(CenExc) = "" Then
                FSize = FSize + 1
                e.Graphics.DrawString(CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
            CenExc = Trim(CMd.Item("GstNos") & "")
            If Not Trim(CenExc) = "" Then
                FSize = FSize + 1
                e.Graphics.DrawString("GSTIN : " & CenExc, TxtAmount.Font, System.Drawing.Brushes.Black, (LeftMargin + 350), (FSize * 20) + RowHeight)

            End If
        Else
            ' With no customer, the same four rows are still advanced, so the title below keeps
            ' its usual position.
            FSize = FSize + 4
        End If
        FSize = FSize + 2
        FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 9, FontStyle.Bold))
        Dim Bill_Total As Double = 0

        FSize = FSize + 2
        CenExc = "OUTSTANDING RECEIPT"
        FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 12, FontStyle.Bold))
        e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 250), (FSize * 20) + RowHeight)

        FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 9, FontStyle.Bold))
        FSize = FSize + 2
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 760, (((FSize) * 20) + RowHeight))
        FSize = FSize + 1
        ' CName already carries the "Mr/Ms : " prefix. It is empty when no customer was found.
        CenExc = "Received with thanks from " & CName
        FSize = FSize + 1
        FS5 = SwapFont(FS5, New Drawing.Font("BebasNeue-Bold", 9, FontStyle.Regular))
        e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)

        Txp = 0
        Dim Danowt As String = ""
        Dim ChqNo2 As String = ""

        ' The payment mode comes from the first Collection flag that has rows, tried in the order
        ' R (card), Q (cheque), CH (chit), then WO (worn out). If none has rows, the mode is cash.
        ' Card and cheque read only the first matching row.
        Mydr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If Mydr.Read Then
            AcGrName = "CARD"
            ChqNo2 = Trim(Mydr.Item("ChqNo") & "")
            Danowt = Trim(Mydr.Item("AcName") & "") & " " & Trim(Mydr.Item("Remarks") & "")
        Else
            Mydr.Close()

            Mydr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If Mydr.Read Then
                AcGrName = "CHEQUE"
                ChqNo2 = Trim(Mydr.Item("ChqNo") & "")
                Danowt = Trim(Mydr.Item("AcName") & "") & " " & Trim(Mydr.Item("Remarks") & "")
            Else
                Mydr.Close()
                Mydr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CH'", TranCon)
                k = 0
                ' Every chit row adds its SavNo to a comma-separated list. Only the last row's
                ' remarks are kept.
                Do While Mydr.Read
                    AcGrName = "CHIT"
                    If Not Trim(ChqNo2) = "" Then ChqNo2 = ChqNo2 & ","
                    ChqNo2 = ChqNo2 & Trim(Mydr.Item("SavNo") & "")
                    Danowt = Trim(Mydr.Item("Remarks") & "")
                    k = k + 1
                Loop
                Mydr.Close()
                ' AcGrName is set only inside the loop, so "CHIT" here means at least one chit row
                ' was read. The jump then skips the worn-out lookup.
                If AcGrName = "CHIT" Then
                    Danowt = ChqNo2 & " " & Danowt
                    If k > 0 Then GoTo AfterNarr
                End If
                Mydr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='WO'", TranCon)
                k = 0
                ' Worn-out rows are gathered the same way, but from ChqNo, and the list is shown
                ' with a "Bill No :" prefix.
                Do While Mydr.Read
                    AcGrName = "WORN OUT"
                    If Not Trim(ChqNo2) = "" Then ChqNo2 = ChqNo2 & ","
                    ChqNo2 = ChqNo2 & Trim(Mydr.Item("ChqNo") & "")
                    Danowt = Trim(Mydr.Item("Remarks") & "")
                    k = k + 1
                Loop
                Mydr.Close()
                If AcGrName = "WORN OUT" Then
                    Danowt = "Bill No : " & ChqNo2 & " " & Danowt
                    If k > 0 Then GoTo AfterNarr
                End If
                ' Reached only when no R, Q, CH or WO row exists. ChqNo2 and Danowt stay empty in
                ' that case.
                AcGrName = "CASH RECEIVED"
            End If
        End If
AfterNarr:
        CenExc = "Receipt"
        Dim Disc_Amt As Double = 0
        k = 0
        Dim totamt As Double = 0
        Dim TotDues As Double = 0
        Disc_Amt = 0
        ' Amount adds the Outstanding rows for this receipt, positive when RecIss is 'R' and
        ' negative otherwise. Discount does the same over the Collection rows flagged LS. An
        ' aggregate with no matching rows gives NULL: a NULL Amount means no such receipt, a
        ' NULL Discount reads as 0 through Val.
        Mydr = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ' The printed receipt amount is Amount plus Discount. For example, an Outstanding receipt
        ' row of 1000 plus an LS discount row of 50 gives Txp = 1050 and Disc_Amt = 50.
        If Mydr.Read AndAlso Not Mydr.Item("Amount") Is DBNull.Value Then
            CenExc = Val(Mydr.Item("Amount") & "") + Val(Mydr.Item("Discount") & "")
            Disc_Amt = Val(Mydr.Item("discount") & "")

            Txp = Val(CenExc)
            CenExc = "Rs. " & Format(Val(Txp), "0.00")
            FSize = FSize + 2

            FS5 = SwapFont(FS5, New Drawing.Font("BebasNeue-Bold", 12, FontStyle.Bold))
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
            ' NoToWord is passed the absolute value. A negative total keeps its sign only in the
            ' "Rs." figure above.
            If Val(Txp) < 0 Then
                CenExc = SKPer.NoToWord(Val(Txp) * -1)
            Else
                CenExc = SKPer.NoToWord(Val(Txp))
            End If
            FSize = FSize + 2
            FS5 = SwapFont(FS5, New Drawing.Font("BebasNeue-Bold", 9, FontStyle.Regular))
            e.Graphics.DrawString("(" & CenExc & ")", FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)

            FSize = FSize + 2
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 760, (((FSize) * 20) + RowHeight))
            ' LSet and RSet pad or cut each part to a fixed width. The monospaced Lucida Console
            ' then lines up the narration, the mode with its numbers, and the amount. For example,
            ' a 50-character narration is cut to 43.
            ARGLin(0) = LSet(Danowt, 43)
            ARGLin(1) = LSet("", 13)
            ARGLin(2) = RSet("", 7)
            ARGLin(3) = RSet("", 14)
            ARGLin(4) = RSet("", 10)
            ARGLin(5) = RSet("", 10)
            ARGLin(6) = LSet(Trim(AcGrName) & " " & Trim(ChqNo2), 30) 'Narration
            ARGLin(7) = RSet(Format(Val(Txp), "0.00"), 13)
            CenExc = ARGLin(0) & " " & ARGLin(6) & " " & ARGLin(7)
            FSize = FSize + 1
            FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 9, FontStyle.Regular))
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
            FSize = FSize + 1

            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 760, (((FSize) * 20) + RowHeight))


            ' The realization note is printed only for the cheque mode.
            If AcGrName = "CHEQUE" Then
                CenExc = "Cheques Are Subjected To Realization"
                FSize = FSize + 1
                FS5 = SwapFont(FS5, New Drawing.Font("BebasNeue-Bold", 9, FontStyle.Bold))
                e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)

            End If
            FS5 = SwapFont(FS5, New Drawing.Font("Lucida Console", 9, FontStyle.Regular))
            FSize = FSize + 2
            CenExc = "Against Bill Details"
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)

            ' The column headers use widths 5, 14, 12 and 15. Each bill row below uses the same
            ' widths, so the values fall under their headers.
            ARGLin(0) = LSet("Sno.", 5)
            ARGLin(1) = LSet("BillNo", 14)
            ARGLin(2) = LSet("Date", 12)
            ARGLin(3) = RSet("Amount", 15)
            FSize = FSize + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 460, (((FSize) * 20) + RowHeight))

            FSize = FSize + 1
            CenExc = ARGLin(0) & ARGLin(1) & ARGLin(2) & ARGLin(3)
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)

            FSize = FSize + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 460, (((FSize) * 20) + RowHeight))

        Else
            ' Without a receipt amount, the page ends after the header and customer block.
            ' HasMorePages is left at its default.
            MsgBox("Invalid Entry")
            Mydr.Close()
            FileClose(1)
            FS5.Dispose()
            Exit Sub
        End If
        Mydr.Close()
        ' RecIssNo1 is the RecIssNo of the earliest non-deleted Outstanding row for the same
        ' BillNo, ordered by Rdate, updated and uptime. It is what the BillNo column shows.
        Mydr = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S where refno=" & Val(tupno) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Trim(YearContol) & "' and isnull(de,'')<>'Y' and rdate='" & BillDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        k = 0
        Do While Mydr.Read
            k = k + 1
            ' The serial number k is turned into text and padded to 5 characters.
            ARGLin(0) = LSet(k, 5)
            CenExc = ""
            If Not Mydr.Item("RecIssNo1") Is DBNull.Value Then CenExc = Mydr.Item("RecIssNo1") & ""
            ARGLin(1) = LSet(Trim(CenExc), 14)
            CenExc = ""
            If Not Mydr.Item("BillDate") Is DBNull.Value Then CenExc = Format(Mydr.Item("BillDate"), "dd/MMM/yyyy")
            ARGLin(2) = LSet(Trim(CenExc), 12)
            CenExc = ""
            If Not Mydr.Item("Amount") Is DBNull.Value Then CenExc = Mydr.Item("Amount") & ""
            ' Rows with RecIss R count as positive and all others as negative, the same rule as
            ' the Amount sum above. A missing amount prints as 0.00.
            If UCase(Trim(Mydr.Item("RecIss") & "")) = "R" Then
            Else
                CenExc = Val(CenExc) * -1
            End If
            ARGLin(3) = RSet(Format(Val(CenExc), "0.00"), 15)
            ' totamt uses the same filter and sign rule as the aggregate Amount, so the printed
            ' Total matches it.
            totamt = totamt + Val(CenExc)
            CenExc = ""
            FSize = FSize + 1
            CenExc = ARGLin(0) & ARGLin(1) & ARGLin(2) & ARGLin(3)
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
        Loop
        FSize = FSize + 1
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 460, (((FSize) * 20) + RowHeight))
        ARGLin(0) = LSet("", 5)
        ARGLin(1) = LSet("Total", 14)
        ARGLin(2) = LSet("", 12)
        ARGLin(3) = RSet(Format(Val(totamt), "0.00"), 15)

        CenExc = ""
        FSize = FSize + 1
        CenExc = ARGLin(0) & ARGLin(1) & ARGLin(2) & ARGLin(3)
        e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
        ' The Discount and Received lines appear only for a non-zero discount. In the earlier
        ' example, Total 1000 plus Discount 50 gives Received 1050, the same as the Rs. figure.
        If Not Val(Disc_Amt) = 0 Then
            ARGLin(0) = LSet("", 5)
            ARGLin(1) = LSet("Discount", 14)
            ARGLin(2) = LSet("", 12)
            ARGLin(3) = RSet(Format(Val(Disc_Amt), "0.00"), 15)

            CenExc = ""
            FSize = FSize + 1
            CenExc = ARGLin(0) & ARGLin(1) & ARGLin(2) & ARGLin(3)
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
            FSize = FSize + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 460, (((FSize) * 20) + RowHeight))
            ARGLin(0) = LSet("", 5)
            ARGLin(1) = LSet("Received", 14)
            ARGLin(2) = LSet("", 12)
            ARGLin(3) = RSet(Format(Val(totamt) + Val(Disc_Amt), "0.00"), 15)

            CenExc = ""
            FSize = FSize + 1
            CenExc = ARGLin(0) & ARGLin(1) & ARGLin(2) & ARGLin(3)
            e.Graphics.DrawString(CenExc, FS5, System.Drawing.Brushes.Black, (LeftMargin + 5), (FSize * 20) + RowHeight)
        End If
        FSize = FSize + 1
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, LeftMargin - 27, (FSize * 20) + RowHeight, 460, (((FSize) * 20) + RowHeight))


        ' The whole receipt always fits on one page, so printing ends here.
        e.HasMorePages = False
        ' Only the current FS5 is disposed here. Each earlier font was already disposed by
        ' SwapFont.
        FS5.Dispose()
    End Sub

    ''' <summary>
    ''' Disposes OldFont and hands back NewFont, so each font change frees the previous one. Callers
    ''' must store the result or later drawing would use a disposed font.
    ''' </summary>
    Private Function SwapFont(ByVal OldFont As Font, ByVal NewFont As Font) As Font
        OldFont.Dispose()
        Return NewFont
    End Function
End Class
