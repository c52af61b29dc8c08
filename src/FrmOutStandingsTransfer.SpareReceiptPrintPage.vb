' Draws a one-page outstanding-receipt slip for the form's print component. The PrintPage handler
' first reads a reference number, receipt number, year control and date from a text file. Those
' four keys then filter every query: the customer name and address, the payment mode from
' Collection rows tried in a fixed flag order, the net amount from Outstanding plus any LS-flag
' discount, and the list of bills the receipt settles. Each reader is closed before the next query
' runs, and all text sits on a grid of 20-unit lines counted by Y.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles SKPrint1's PrintPage event and draws the whole receipt on the one page in
    ''' e.Graphics; it keeps no state between calls, so every print rereads the file and queries
    ''' again.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim Obilldate, Oodate As Date
        Dim FilePath As String
        Dim OBillNo As Double
        Dim OQrefno, OCrdrRem As String
        Dim OPayMode As String
        Dim ORoute, OPlace, ONRoute As String
        Dim ORefNo As Double
        Dim ONateAmount, ORate, OVat, ONetAmount, NetValue As Double
        Dim OMe, OCe As Double
        Dim TP, discount, CAmt As Double
        Dim OWtInGms, OPureBal, OMcBal As Double
        Dim OWtInGms1, OPureBal1, OMcBal1, OTCost, oGrsWt, ONtWt As Double
        Dim ODescription, Oitem, OPurity, OItemGroup, OGCode, ONarration, OSmanCode, OSRemarks As String
        Dim OWastage1, OMc As Double
        Dim ch As Integer
        Dim OSno As Double
        Dim ONewNewDisc As Double
        Dim ONewNewMc As Double
        Dim Part_sam As String = ""
        Dim ORsoNo As String
        Dim Item As String
        Dim Aname1 As String
        Dim ONewNewWastage As Double, Oname As String
        Dim Ono As String
        Dim Ocustomer As String
        Dim ch1 As String
        Dim grpPurity As String
        Dim Total11 As Double
        Dim total22 As Double
        Dim TtlPureBal, TtlMcBal As Double
        Dim PP As Integer
        Dim TopP As Integer
        Dim ORePrint As String
        Dim EmpName As String
        Dim ORecIssno As Double
        Dim TA As Double
        Dim ONewRC As Double
        Dim oNARR As String
        Dim ogr As String
        Dim Big22 As Double
        Dim OAMOUNT, ODISCOUNT, OCGST, OSGST, OIGST As Double
        Dim OBill1 As String
        Dim Flag As Boolean = False
        Dim SZ As Integer
        Dim DoorNo1 As String
        Dim ONEwDoorno As String
        Dim strData As String = ""
        Dim YearCont As String
        Dim OCusCode As String
        ' Every vertical position is (Y * 20) + SZ, so SZ is a top offset and each Y step is one
        ' 20-unit line; for example Y = 10 draws at 230. ch is the left margin: ch + 10 = 70 for
        ' the header and ch + 350 = 410 for the customer column.
        SZ = 30
        ch = 60
        Dim AUsername As String
        Dim Fld As Font
        Dim X As Integer
        Dim Y As Integer
        PP = 0
        Fld = New Font("Lucida Console", 10, FontStyle.Bold)
        Dim FontBrush As SolidBrush = New SolidBrush(Color.Black)
        Dim OBilldateStr As String
        Dim Tax(10) As String
        Aname1 = ""
        Big22 = 0
        YearCont = ""
        Dim sBRCode As String
        ' Opens file number 1 for reading; it must be closed with FileClose(1) before that number
        ' is used again, as is done after the loop.
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim LinC As Integer = 0
        ' Only the first five lines count, in fixed order: reference, receipt number, customer,
        ' year control, date. Later lines are read but ignored.
        While Not EOF(1)
            LinC += 1
            conset.ap = LineInput(1)
            If LinC = 1 Then
                ' Takes the text after the first colon, so "Ref:12" gives "12"; if there is no
                ' colon, InStr returns 0 and the whole line is used. The string is converted
                ' implicitly to Double.
                ORefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LinC = 2 Then
                OBillNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LinC = 3 Then
                Ocustomer = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LinC = 4 Then
                YearCont = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf LinC = 5 Then
                Dim myv As Date = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                ' Formatting as dd/MMM/yyyy and parsing back keeps only the calendar day, dropping
                ' any time part, so the rdate comparisons in the queries match the day alone.
                Obilldate = CDate(myv.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        Y = 6
        Y = Y + 4
        Part_sam = "BillNo      : " & OBillNo
        e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 10, (Y * 20) + SZ)
        Y = Y + 1
        Part_sam = "Bill Date   : " & Format(Obilldate, "dd/MMM/yyyy")
        e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 10, (Y * 20) + SZ)
        Y = Y + 1
        Y = Y + 1
        Y = 6
        Dim Otable As SqlDataReader
        ' Finds the customer through the first Outstanding row in the transaction database that
        ' carries this receipt's keys; quotes in the year control are doubled, and rows with de =
        ' 'Y' are skipped.
        Otable = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "') ", MainCon)
        Aname1 = ""
        If Otable.Read = True Then
            Fld = New Font("Lucida Console", 12, FontStyle.Bold)
            Y = Y + 4
            Part_sam = "Mr/Ms : " & Otable("Cusname") & ""
            ' Aname1 keeps the "Mr/Ms : name" text for the "Received with thanks from" line; it
            ' stays empty when no customer is found.
            Aname1 = Part_sam
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 350, (Y * 20) + SZ)
            Fld = New Font("Lucida Console", 9, FontStyle.Bold)
            Part_sam = Trim(Otable("Cof") & "")
            If Trim(Part_sam) <> "" Then
                Y = Y + 1
                ' The address lines use the form's TxtAmount font rather than Fld, and each one
                ' adds a line only when it is not blank.
                e.Graphics.DrawString(Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If
            ' Joins door number, add1 and add2, each followed by a comma when present; a trailing
            ' comma is left in, for example "12,Main Road, ".
            Part_sam = IIf(Trim(Otable("DoorNo") & "") = "", "", Trim(Otable("DoorNo") & "") & ",") & _
                   IIf(Trim(Otable("add1") & "") = "", "", Otable("add1") & "" & ", ") & IIf(Trim(Otable("add2") & "") = "", "", Otable("add2") & "" & ", ")
            If Trim(Part_sam) <> "" Then
                Y = Y + 1
                e.Graphics.DrawString(Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If

            Part_sam = Trim(Otable("add3") & "")
            If Trim(Part_sam) <> "" Then
                Y = Y + 1
                e.Graphics.DrawString(Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If
            Part_sam = IIf(Trim(Otable("area") & "") = "", "", Otable("area") & "" & ", ") & _
                   Otable("city") & "" & "-" & Otable("Pincode") & ""
            ' With no area, city or pincode the text is just "-", which this test suppresses.
            If Trim(Part_sam) <> "" And Trim(Part_sam) <> "-" Then
                Y = Y + 1
                e.Graphics.DrawString(Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If
            Part_sam = Otable("Cell") & ""
            If Trim(Part_sam) <> "" Then
                Y = Y + 1
                e.Graphics.DrawString(Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If
            Part_sam = Trim(Otable("GstNos") & "")
            If Trim(Part_sam) <> "" Then
                Y = Y + 1
                e.Graphics.DrawString("GSTIN : " & Part_sam, TxtAmount.Font, Brushes.Black, ch + 350, (Y * 20) + SZ)
            End If
        Else
            ' Without a customer row, Y still moves down by 4 lines, as it would for the name line
            ' alone.
            Y = Y + 4
        End If
        Otable.Close()
        Y = Y + 2
        Fld = New Font("Lucida Console", 9, FontStyle.Bold)
        Dim TBName As String
        Dim QPcs5 As SqlDataReader
        Dim NNpcs5 As Integer
        Dim Qty1 As Double = 0
        Dim Qty11 As Double
        Dim ohsn As String
        Y = Y + 2
        Part_sam = "OUTSTANDING RECEIPT"
        Fld = New Font("Lucida Console", 12, FontStyle.Bold)
        e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 250, (Y * 20) + SZ)
        Fld = New Font("Lucida Console", 9, FontStyle.Bold)
        Y = Y + 2
        e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 760, (Y * 20) + SZ)
        Y = Y + 1
        Part_sam = "Received with thanks from " & Aname1
        Y = Y + 1
        Fld = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
        Dim ONetValue As Double = 0.0
        Dim OPayDetail As String = ""
        Dim OPayMode1 As String = ""
        Dim Recbook As SqlDataReader
        Dim quer As Integer
        ' Payment mode is chosen by trying Collection flags in order: R gives CARD, Q gives
        ' CHEQUE, CH gives CHIT, WO gives WORN OUT, and if none match the mode is CASH RECEIVED.
        ' For R and Q only the first row is used.
        Recbook = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If Recbook.Read = True Then
            OPayMode = "CARD"
            OPayMode1 = Trim(Recbook("ChqNo") & "")
            OPayDetail = Trim(Recbook("AcName") & "") & " " & Trim(Recbook("Remarks") & "")
            Recbook.Close()
        Else
            Recbook.Close()
            Recbook = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If Recbook.Read = True Then
                OPayMode = "CHEQUE"
                OPayMode1 = Trim(Recbook("ChqNo") & "")
                OPayDetail = Trim(Recbook("AcName") & "") & " " & Trim(Recbook("Remarks") & "")
                Recbook.Close()
            Else
                Recbook.Close()
                Recbook = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CH'", TranCon)
                quer = 0
                ' Every CH row is collected: SavNo values are joined with commas, for example 101
                ' and 102 give "101,102". OPayDetail keeps the remarks of the last row read.
                While Recbook.Read = True
                    OPayMode = "CHIT"
                    If Trim(OPayMode1) <> "" Then
                        OPayMode1 = OPayMode1 & ","
                    End If
                    OPayMode1 = OPayMode1 & Trim(Recbook("SavNo") & "")
                    OPayDetail = Trim(Recbook("Remarks") & "")
                    quer = quer + 1
                End While
                Recbook.Close()
                If OPayMode = "CHIT" Then
                    OPayDetail = OPayMode1 & " " & OPayDetail
                    If quer > 0 Then
                        ' Jumping to loop1 skips the WO query, so chit rows take precedence over
                        ' worn-out rows.
                        GoTo loop1
                    End If
                End If
                Recbook = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='WO'", TranCon)
                quer = 0
                ' This works like the chit loop but joins ChqNo values, and the detail is prefixed
                ' with "Bill No : ".
                While Recbook.Read = True
                    OPayMode = "WORN OUT"
                    If Trim(OPayMode1) <> "" Then
                        OPayMode1 = OPayMode1 & ","
                    End If
                    OPayMode1 = OPayMode1 & Trim(Recbook("ChqNo") & "")
                    OPayDetail = Trim(Recbook("Remarks") & "")
                    quer = quer + 1
                End While
                Recbook.Close()
                If OPayMode = "WORN OUT" Then
                    OPayDetail = "Bill No : " & OPayMode1 & " " & OPayDetail
                    If quer > 0 Then
                        GoTo loop1
                    End If
                End If
                OPayMode = "CASH RECEIVED"
            End If
        End If
loop1:
        Dim OMode As String = "Receipt"
        Dim discount1 As Double = 0.0
        quer = 0
        Dim Bamount, pd, rd As Double
        Bamount = 0.0
        pd = 0.0
        Dim LsDisc As Double = 0.0
        ' Amount sums this receipt's Outstanding rows, counting RecIss 'R' as positive and any
        ' other value as negative. Discount is the same signed sum over LS-flag Collection rows.
        ' For example, R rows of 1000 and 500 plus an LS issue of 50 give 1500 + (-50) = 1450
        ' printed.
        Recbook = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        If Recbook.Read = True Then
            ' OMode is a String, so the numeric sum is stored as text and read back with Val on
            ' the next lines.
            OMode = Val(Recbook("Amount") & "") + Val(Recbook("Discount") & "")
            LsDisc = Val(Recbook("discount") & "")
            pd = (Val(OMode))
            Part_sam = "Rs. " & Format(Val(pd), "0.00")
            Y = Y + 2
            Fld = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            ' The amount in words is built from the absolute value, so a negative total shows a
            ' minus sign in figures but positive words.
            If Val(pd) < 0 Then
                Part_sam = (SKPer).NoToWord(Val(pd) * -1)
            Else
                Part_sam = (SKPer).NoToWord(Val(pd))
            End If
            Y = Y + 2
            Fld = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
            e.Graphics.DrawString("(" & Part_sam & ")", Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            Y = Y + 2
            e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 760, (Y * 20) + SZ)
            ' Tax is a reusable buffer of fixed-width columns. LSet pads or cuts on the right and
            ' RSet pads on the left, and the monospaced Lucida Console font keeps the columns
            ' aligned. This row uses detail (43), mode and number (30) and amount (13).
            Tax(0) = LSet(OPayDetail, 43)
            Tax(1) = LSet("", 13)
            Tax(2) = RSet("", 7)
            Tax(3) = RSet("", 14)
            Tax(4) = RSet("", 10)
            Tax(5) = RSet("", 10)
            Tax(6) = LSet(Trim(OPayMode) & " " & Trim(OPayMode1), 30)
            Tax(7) = RSet(Format(Val(pd), "0.00"), 13)
            Part_sam = Tax(0) & " " & Tax(6) & " " & Tax(7)
            Y = Y + 1
            Fld = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            Y = Y + 1
            e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 760, (Y * 20) + SZ)
            ' A realization note is printed only for cheque payments.
            If OPayMode = "CHEQUE" Then
                Part_sam = "Cheques Are Subjected To Realization"
                Y = Y + 1
                Fld = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
                e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            End If
            Fld = New Font("Lucida Console", 9, FontStyle.Regular)
            Y = Y + 2
            Part_sam = "Against Bill Details"
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            ' Column widths are 5 + 14 + 12 + 15 = 46 characters, matching the shorter divider
            ' lines that end at x = 460.
            Tax(0) = LSet("Sno.", 5)
            Tax(1) = LSet("BillNo", 14)
            Tax(2) = LSet("Date", 12)
            Tax(3) = RSet("Amount", 15)
            Y = Y + 1
            e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 460, (Y * 20) + SZ)
            Y = Y + 1
            Part_sam = Tax(0) & Tax(1) & Tax(2) & Tax(3)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            Y = Y + 1
            e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 460, (Y * 20) + SZ)
        Else
            ' When the amount query returns no row, the receipt stops after the header and
            ' customer block.
            MsgBox("Invalid Entry")
            Recbook.Close()
            FileClose(1)
            Exit Sub
        End If
        Recbook.Close()
        Dim RecBook1 As SqlDataReader
        ' RecIssNo1 is the receipt number of the earliest non-deleted Outstanding row with the
        ' same BillNo, ordered by Rdate, updated and uptime. It is printed in the BillNo column.
        RecBook1 = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S where refno=" & Val(ORefNo) & " and RecIssNo=" & Val(OBillNo) & " and yearcontrol='" & Replace(Trim(YearCont), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & Obilldate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        quer = 0
        Dim Total1 As Double = 0.0
        While RecBook1.Read = True
            quer = quer + 1
            Tax(0) = LSet(quer, 5)
            strData = ""
            If Not RecBook1("RecIssNo1") Is DBNull.Value Then
                strData = RecBook1("RecIssNo1") & ""
            End If
            Tax(1) = LSet(Trim(strData), 14)
            strData = ""
            If Not RecBook1("BillDate") Is DBNull.Value Then
                strData = Format(RecBook1("BillDate"), "dd/MMM/yyyy")
            End If
            Tax(2) = LSet(Trim(strData), 12)
            strData = ""
            If Not RecBook1("Amount") Is DBNull.Value Then
                strData = RecBook1("Amount") & ""
            End If
            ' RecIss 'R' keeps its sign and any other value is negated, so rows of R 1000 and I
            ' 200 print 1000.00 and -200.00, and Total1 becomes 800.00.
            If UCase(Trim(RecBook1("RecIss") & "")) = "R" Then
            Else
                strData = Val(strData) * -1
            End If
            Tax(3) = RSet(Format(Val(strData), "0.00"), 15)
            Total1 = Total1 + Val(strData)
            strData = ""
            Y = Y + 1
            Part_sam = Tax(0) & Tax(1) & Tax(2) & Tax(3)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
        End While
        RecBook1.Close()
        Y = Y + 1
        e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 460, (Y * 20) + SZ)
        Tax(0) = LSet("", 5)
        Tax(1) = LSet("Total", 14)
        Tax(2) = LSet("", 12)
        Tax(3) = RSet(Format(Val(Total1), "0.00"), 15)
        strData = ""
        Y = Y + 1
        Part_sam = Tax(0) & Tax(1) & Tax(2) & Tax(3)
        e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
        ' Discount and Received rows appear only when the LS sum is non-zero. Received is Total1 +
        ' LsDisc, so a total of 1500 with LsDisc -50 shows 1450.00.
        If Val(LsDisc) <> 0 Then
            Tax(0) = LSet("", 5)
            Tax(1) = LSet("Discount", 14)
            Tax(2) = LSet("", 12)
            Tax(3) = RSet(Format(Val(LsDisc), "0.00"), 15)
            strData = ""
            Y = Y + 1
            Part_sam = Tax(0) & Tax(1) & Tax(2) & Tax(3)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
            Y = Y + 1
            e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 460, (Y * 20) + SZ)
            Tax(0) = LSet("", 5)
            Tax(1) = LSet("Received", 14)
            Tax(2) = LSet("", 12)
            Tax(3) = RSet(Format(Val(Total1) + Val(LsDisc), "0.00"), 15)
            strData = ""
            Y = Y + 1
            Part_sam = Tax(0) & Tax(1) & Tax(2) & Tax(3)
            e.Graphics.DrawString(Part_sam, Fld, Brushes.Black, ch + 5, (Y * 20) + SZ)
        End If

        Y = Y + 1
        e.Graphics.DrawLine(Pens.Gray, ch - 27, (Y * 20) + SZ, 460, (Y * 20) + SZ)
        ' All content is drawn on this single page, and no further pages are requested.
        e.HasMorePages = False
    End Sub
End Class
