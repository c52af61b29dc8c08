' Prints a single-page outstanding-collection receipt in response to the SKPrint document's
' PrintPage event. The receipt's keys come from the hand-off file SupSalPrint.txt: reference
' number, bill number, yearcontrol and date. Those keys drive queries on the customer, Collection
' and Outstanding tables through SKDATA. The page is drawn top to bottom: customer address and
' header, the payment line with the amount in words, then a fixed-width table of the bills
' settled, followed by the total and any discount. For four compcode values a compact layout is
' used and every element is drawn twice, 555 units apart, so one sheet carries two copies. One row
' counter, YSi, is advanced step by step and turned into every vertical position, so inserting or
' removing a row moves everything below it.
Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Draws the whole receipt on one page. A row index is turned into a vertical position as YSi *
    ''' YrDataCnt + interss, so each "YSi = YSi + 1" moves down one printed row. Inputs come only
    ''' from SupSalPrint.txt, compcode and the MainCon/TranCon connections. Every GDI object created
    ''' here is released through DisposeAll, both on the normal path and on the early exit.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim PrDate, BillDate As Date
        Dim PrRefNo, PrBillNo As Double
        Dim curTransType As String
        Dim BlackPen As Pen
        Dim StrFormatc As StringFormat
        Dim gTot As Double
        Dim CurChqNo As String
        Dim curTAmount, CurDiscount As Double
        Dim Area As RectangleF
        Dim RegFont6, BoldFont6, RegFont8, BoldFont8, RegFont9, BoldFont9, RegFont10, BoldFont10, RegFont11, BoldFont11, RegFont12, BoldFont12, RegFont14, BoldFont14, boldFontTR As Font
        Dim MainBrush As SolidBrush
        Dim i As Integer
        Dim boldShortName As Font
        Dim StrFormat As StringFormat
        Dim YrDataCnt As Integer
        Dim curAmount As Double
        Dim StrFormatD As StringFormat
        Dim TRemarks As String
        Dim rs1, rs2 As SqlDataReader
        Dim curLSAmount As Double
        Dim YFromDb, YCusName As String
        Dim YPrintwords() As String
        Dim DisplayStr As String = ""
        Dim aCash As Boolean = False
        Dim YMainDB As String
        Dim begBal As Double
        ' interss is the top margin added to every row position and PrintLeft the left margin. The
        ' compact layout overrides both (30 and 30); otherwise they stay at 10 and 210.
        Dim interss As Integer = 10
        Dim PrintLeft As Integer = 210
        ' YSi counts rows, not drawing units. In the default layout it starts at 0, so BILL NO
        ' lands at y = 0 * 20 + 10 = 10.
        Dim YSi As Integer = 0

        ' Three alignments are set up: near for labels and text, far for right-aligned amounts and
        ' the payment type, and centre for the title. LineLimit lays out only whole lines, so text
        ' too tall for its 20-unit rectangle is dropped rather than cut through the middle of a
        ' line.
        StrFormat = New StringFormat
        StrFormat.Alignment = StringAlignment.Near
        StrFormat.FormatFlags = StringFormatFlags.LineLimit

        StrFormatD = New StringFormat
        StrFormatD.Alignment = StringAlignment.Far
        StrFormatD.FormatFlags = StringFormatFlags.LineLimit

        StrFormatc = New StringFormat
        StrFormatc.Alignment = StringAlignment.Center
        StrFormatc.FormatFlags = StringFormatFlags.LineLimit
        Area = New RectangleF(80, 0, 150, 15)
        BlackPen = New Pen(Color.Black, 1)

        RegFont6 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        BoldFont6 = New Font("BebasNeue-Bold", 6, FontStyle.Bold)

        RegFont8 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        BoldFont8 = New Font("BebasNeue-Bold", 8, FontStyle.Bold)

        RegFont9 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        BoldFont9 = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        RegFont10 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        BoldFont10 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)

        RegFont11 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        BoldFont11 = New Font("BebasNeue-Bold", 11, FontStyle.Bold)

        RegFont12 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        BoldFont12 = New Font("BebasNeue-Bold", 12, FontStyle.Bold)

        RegFont14 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        BoldFont14 = New Font("BebasNeue-Bold", 14, FontStyle.Bold)

        boldFontTR = New Font("Times New Roman", 16, FontStyle.Bold)

        ' boldShortName is the monospaced font used for the bill table. It is disposed before each
        ' reassignment, so only the newest instance is left for the final DisposeAll.
        boldShortName = New Font("Lucida Console", 10, FontStyle.Bold)


        MainBrush = New SolidBrush(Color.Black)

        ' YrDataCnt is the row height: 20 in the default layout and 15 in the compact one.
        ' YPrintwords holds padded column strings for the payment row and the bill table.
        YrDataCnt = 20
        ReDim YPrintwords(10)
        curLSAmount = 0
        YFromDb = ""
        YMainDB = ""

        ' Reads the hand-off file on file number 1, so that number must be free. Only the first
        ' five lines are used, each taking the text after its first colon: 1 reference number, 2
        ' bill number, 3 YFromDb, 4 the yearcontrol value, 5 the bill date. A line without a colon
        ' yields the whole line, because InStr returns 0 and Mid then starts at position 1.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        Do Until EOF(1)
            i = i + 1
            ap = LineInput(1)
            Select Case i
                Case 1
                    PrRefNo = Mid(ap, InStr(1, ap, ":") + 1)
                Case 2
                    PrBillNo = Mid(ap, InStr(1, ap, ":") + 1)
                Case 3
                    YFromDb = Mid(ap, InStr(1, ap, ":") + 1)
                Case 4
                    YMainDB = Mid(ap, InStr(1, ap, ":") + 1)
                Case 5
                    BillDate = Mid(ap, InStr(1, ap, ":") + 1)
                    ' Passing the date through its "dd/MMM/yyyy" text form leaves PrDate holding
                    ' only the day. Every query below compares rdate against that same text.
                    PrDate = BillDate.ToString("dd/MMM/yyyy")
            End Select
        Loop
        FileClose(1)

        YSi = 0
        YSi = YSi + 0
        YCusName = ""

        ' Compact duplicate layout: 15-unit rows starting at row -3, a top margin of 30 and a left
        ' margin of 30 (the second PrintLeft assignment wins). Every element in this branch is
        ' drawn at YSi * 15 + interss and again at (YSi + 37) * 15 + interss, which is 555 units
        ' lower. For example, row -2 lands at y = 0 and at y = 555.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            YrDataCnt = 15
            YSi = -3
            interss = 30
            PrintLeft = 60
            PrintLeft = 30

            ' Finds the customer through the first Outstanding row that matches the reference
            ' number, bill number, yearcontrol and date and is not marked de = 'Y'. Single quotes
            ' in the yearcontrol value are doubled so the SQL literal stays intact. With no match,
            ' Read returns False and the whole address block is skipped.
            rs2 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If rs2.Read Then
                YSi = YSi + 1
                ' An empty salutation falls back to "Mr/Ms". The text is kept in YCusName for the
                ' "Received with thanks from" line, which is printed after both layout branches.
                DisplayStr = IIf(Trim(rs2("Salutation") & "") = "", "Mr/Ms", Trim(rs2("Salutation") & "")) & " : " & rs2("Cusname") & ""
                YCusName = DisplayStr
                Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 25)
                e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)
                Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 25)
                e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)

                boldShortName.Dispose()
                boldShortName = New Font("Lucida Console", 9, FontStyle.Bold)

                ' Each address line below is printed only when it has text, and each printed line
                ' takes one row, so blank fields pull the later lines up.
                DisplayStr = Trim(rs2("Cof") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = ""
                DisplayStr = Trim(rs2("DoorNo") & "")
                ' The ", " separator is added only when both parts have text. DoorNo "12" with
                ' Add1 "Main Rd" gives "12, Main Rd"; with Add1 blank it gives just "12".
                If Trim(DisplayStr) <> "" And Trim(rs2("Add1") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = DisplayStr & Trim(rs2("Add1") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = Trim(rs2("Add2") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("add3") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("add3") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = ""
                DisplayStr = Trim(rs2("Area") & "")
                ' Area, City and Pincode combine as "Area, City-Pincode". For example "North",
                ' "Town" and "600001" give "North, Town-600001", and with City blank the result is
                ' "North-600001".
                If Trim(DisplayStr) <> "" And Trim(rs2("City") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("City") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("Pincode") & "") <> "" Then DisplayStr = DisplayStr & "-"
                DisplayStr = Trim(DisplayStr) & Trim(rs2("Pincode") & "")
                If Trim(DisplayStr) <> "" And Trim(DisplayStr) <> "-" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = Trim(rs2("Cell") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("Phone") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("Phone") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
                End If

                ' The "GSTIN : " and "PAN NO : " labels are added only for values that are
                ' present, joined by ", " when both are present.
                DisplayStr = Trim(rs2("GstNos") & "")
                If Trim(rs2("GstNos") & "") <> "" Then DisplayStr = "GSTIN : " & Trim(rs2("GstNos") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("PanNo") & "") <> "" Then DisplayStr = DisplayStr & ", "
                If Trim(rs2("PanNo") & "") <> "" Then DisplayStr = DisplayStr & "PAN NO : " & Trim(rs2("PanNo") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)
                    Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)
                End If
            Else
                ' With no customer, the cursor jumps straight to row 4 so the header below still
                ' starts at its usual place.
                YSi = 4
            End If
            rs2.Close()
            ' A found customer leaves YSi between -2 (name only) and 4 (name plus six more lines).
            ' The floor at 4 therefore fixes the header: the separator falls on row 5 (y = 115)
            ' and the title row on row 6 (y = 120), whatever the address length.
            If YSi < 4 Then YSi = 4

            YSi = YSi + 1
            ' Separators in this layout sit 10 units below the row top and run from PrintLeft to x
            ' = 790.
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 0, YSi * 15 + (interss + 10), 790, YSi * 15 + interss + 10)
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 0, (YSi + 37) * 15 + (interss + 10), 790, (YSi + 37) * 15 + interss + 10)

            YSi = YSi + 1
            ' Title, BILL NO and DATE share one row. The title is centred across a 675-wide box,
            ' BILL NO is drawn at the left, and DATE at PrintLeft + 540 with its value at
            ' PrintLeft + 650.
            DisplayStr = "OUTSTANDING RECEIPT"
            Area = New RectangleF(PrintLeft + 5, YSi * 15 + interss, 675, 40)
            e.Graphics.DrawString(DisplayStr, BoldFont14, Brushes.Black, Area, StrFormatc)
            Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 40)
            e.Graphics.DrawString(DisplayStr, BoldFont14, Brushes.Black, Area, StrFormatc)

            DisplayStr = "BILL NO"
            Area = New RectangleF(PrintLeft + 5, YSi * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            DisplayStr = ":"
            Area = New RectangleF(PrintLeft + 5 + 100, YSi * 15 + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 5 + 100, (YSi + 37) * 15 + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            DisplayStr = CStr(PrBillNo)
            Area = New RectangleF(PrintLeft + 5 + 110, YSi * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 5 + 110, (YSi + 37) * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            DisplayStr = "DATE"
            Area = New RectangleF(PrintLeft + 540, YSi * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 540, (YSi + 37) * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            DisplayStr = ":"
            Area = New RectangleF(PrintLeft + 540 + 100, YSi * 15 + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 540 + 100, (YSi + 37) * 15 + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            DisplayStr = Format(PrDate, "dd/MMM/yyyy")
            Area = New RectangleF(PrintLeft + 540 + 110, YSi * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)
            Area = New RectangleF(PrintLeft + 540 + 110, (YSi + 37) * 15 + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont11, Brushes.Black, Area, StrFormat)

            ' Skips one row and draws the rule closing the header; starting from row 6 it lands at
            ' row 8, that is y = 150 and y = 705.
            YSi = YSi + 2
            boldShortName.Dispose()
            boldShortName = New Font("Lucida Console", 9, FontStyle.Bold)
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 0, YSi * 15 + interss, 790, YSi * 15 + interss)
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 0, (YSi + 37) * 15 + interss, 790, (YSi + 37) * 15 + interss)
        Else
            ' Default layout, printed once only. Bill number and date go at the top left from row
            ' 0, then a separator, and the customer block below.
            DisplayStr = "BILL NO"
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            DisplayStr = ":"
            Area = New RectangleF(PrintLeft + 5 + 100, YSi * YrDataCnt + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            DisplayStr = CStr(PrBillNo)
            Area = New RectangleF(PrintLeft + 5 + 110, YSi * YrDataCnt + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)

            YSi = YSi + 1
            DisplayStr = "BILL DATE"
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            DisplayStr = ":"
            Area = New RectangleF(PrintLeft + 5 + 100, YSi * YrDataCnt + interss, 10, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            DisplayStr = Format(PrDate, "dd/MMM/yyyy")
            Area = New RectangleF(PrintLeft + 5 + 110, YSi * YrDataCnt + interss, 100, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)

            YSi = YSi + 1
            ' Separators in this branch run from x = PrintLeft - 17 (193 here) to 760, 10 units
            ' below the row top.
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 5 + 5 - 27, YSi * YrDataCnt + (interss + 10), 760, YSi * YrDataCnt + interss + 10)

            ' The same customer lookup as in the compact branch, drawn once and placed at the left
            ' margin.
            rs2 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If rs2.Read Then
                YSi = YSi + 1
                DisplayStr = IIf(Trim(rs2("Salutation") & "") = "", "Mr/Ms", Trim(rs2("Salutation") & "")) & " : " & rs2("Cusname") & ""
                YCusName = DisplayStr
                Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 25)
                e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)

                boldShortName.Dispose()
                boldShortName = New Font("Lucida Console", 9, FontStyle.Bold)

                DisplayStr = Trim(rs2("Cof") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = ""
                DisplayStr = Trim(rs2("DoorNo") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("Add1") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = DisplayStr & Trim(rs2("Add1") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = Trim(rs2("Add2") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("add3") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("add3") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = ""
                DisplayStr = Trim(rs2("Area") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("City") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("City") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("Pincode") & "") <> "" Then DisplayStr = DisplayStr & "-"
                DisplayStr = Trim(DisplayStr) & Trim(rs2("Pincode") & "")
                If Trim(DisplayStr) <> "" And Trim(DisplayStr) <> "-" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = Trim(rs2("Cell") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("Phone") & "") <> "" Then DisplayStr = DisplayStr & ", "
                DisplayStr = Trim(DisplayStr) & Trim(rs2("Phone") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
                End If

                DisplayStr = Trim(rs2("GstNos") & "")
                If Trim(rs2("GstNos") & "") <> "" Then DisplayStr = "GSTIN : " & Trim(rs2("GstNos") & "")
                If Trim(DisplayStr) <> "" And Trim(rs2("PanNo") & "") <> "" Then DisplayStr = DisplayStr & ", "
                If Trim(rs2("PanNo") & "") <> "" Then DisplayStr = DisplayStr & "PAN NO : " & Trim(rs2("PanNo") & "")
                If Trim(DisplayStr) <> "" Then
                    YSi = YSi + 1
                    Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 475, 20)
                    e.Graphics.DrawString(DisplayStr, BoldFont10, Brushes.Black, Area, StrFormat)
                End If
            Else
                ' With no customer the cursor moves from row 2 to row 6, and the floor below
                ' raises it to 7.
                YSi = YSi + 4
            End If
            rs2.Close()
            ' After the bill-date rows YSi is 2, so a full address reaches row 9. The floor at 7
            ' puts the title no higher than row 9 (y = 9 * 20 + 10 = 190).
            If YSi < 7 Then YSi = 7

            YSi = YSi + 1
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, YSi * YrDataCnt + (interss + 10), 760, YSi * YrDataCnt + interss + 10)

            YSi = YSi + 1
            DisplayStr = "OUTSTANDING RECEIPT"
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 525, 40)
            ' The default layout's title uses 16-point bold Times New Roman, centred in a 525-wide
            ' box between two separators.
            e.Graphics.DrawString(DisplayStr, boldFontTR, Brushes.Black, Area, StrFormatc)

            YSi = YSi + 1
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, YSi * YrDataCnt + interss + 10, 760, YSi * YrDataCnt + interss + 10)
        End If

        ' Both layouts share the code from here on. Main rows use YrDataCnt, but every mirror copy
        ' hard-codes 15, which lines up only because the compact layout sets YrDataCnt to 15.
        begBal = 0
        YSi = YSi + 1
        DisplayStr = "Received with thanks from " & YCusName
        Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 675, 20)
        e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
        End If

        curAmount = 0
        TRemarks = ""
        CurChqNo = ""

        ' The payment type is found by probing Collection rows under the same keys for Flag values
        ' in a fixed order: R (CARD), Q (CHEQUE), O (ONLINE), CH (CHIT), WO (WORN OUT). The first
        ' flag found wins. For R, Q and O only the first row is read, giving its ChqNo plus the
        ' account name, looked up in the MAINDB customer table, followed by its remarks.
        rs1 = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)
        If rs1.Read Then
            curTransType = "CARD"
            CurChqNo = Trim(rs1("ChqNo") & "")
            TRemarks = Trim(rs1("AcName") & "") & " " & Trim(rs1("Remarks") & "")
            rs1.Close()
        Else
            rs1.Close()

            rs1 = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If rs1.Read Then
                curTransType = "CHEQUE"
                CurChqNo = Trim(rs1("ChqNo") & "")
                TRemarks = Trim(rs1("AcName") & "") & " " & Trim(rs1("Remarks") & "")
                rs1.Close()
            Else
                rs1.Close()

                rs1 = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='O'", TranCon)
                If rs1.Read Then
                    curTransType = "ONLINE"
                    CurChqNo = Trim(rs1("ChqNo") & "")
                    TRemarks = Trim(rs1("AcName") & "") & " " & Trim(rs1("Remarks") & "")
                    rs1.Close()
                Else
                    rs1.Close()

                    rs1 = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CH'", TranCon)
                    ' Chit rows can be several. Their SavNo values are joined with commas and only
                    ' the last row's remarks survive. For example, SavNo 101 and 102 with a last
                    ' remark of "part" give "101,102 part". The GoTo then skips the remaining
                    ' probes.
                    r = 0
                    Do While rs1.Read
                        curTransType = "CHIT"
                        If Trim(CurChqNo) <> "" Then
                            CurChqNo = CurChqNo & ","
                        End If
                        CurChqNo = CurChqNo & Trim(rs1("SavNo") & "")
                        TRemarks = Trim(rs1("Remarks") & "")
                        r = r + 1
                    Loop
                    rs1.Close()
                    ' curTransType is set only inside the loop, so this test holds only when at
                    ' least one chit row was read.
                    If curTransType = "CHIT" Then
                        TRemarks = CurChqNo & " " & TRemarks
                        If r > 0 Then GoTo again
                    End If

                    rs1 = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='WO'", TranCon)
                    r = 0
                    Do While rs1.Read
                        curTransType = "WORN OUT"
                        If Trim(CurChqNo) <> "" Then
                            CurChqNo = CurChqNo & ","
                        End If
                        CurChqNo = CurChqNo & Trim(rs1("ChqNo") & "")
                        TRemarks = Trim(rs1("Remarks") & "")
                        r = r + 1
                    Loop
                    rs1.Close()
                    If curTransType = "WORN OUT" Then
                        ' Worn-out rows follow the chit pattern using ChqNo, and the joined
                        ' numbers are prefixed with "Bill No : ".
                        TRemarks = "Bill No : " & CurChqNo & " " & TRemarks
                        If r > 0 Then GoTo again
                    End If

                    ' With none of the five flags present, the remarks come from the first
                    ' matching Collection row that has any, and the type becomes "CASH RECEIVED".
                    rs1 = SKDATA("Select * from Collection S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' and isnull(Remarks,'')<>'' ", TranCon)
                    If rs1.Read Then
                        TRemarks = Trim(rs1("Remarks") & "")
                    End If
                    rs1.Close()

                    curTransType = "CASH RECEIVED"
                End If
            End If
        End If
' Reached by falling through from every branch above and by the GoTo from the chit and worn-out
' cases. The running totals are reset here before the amount is read.
again:
        DisplayStr = "Receipt"
        CurDiscount = 0
        r = 0
        gTot = 0
        curTAmount = 0
        CurDiscount = 0

        ' Amount is the signed sum of the Outstanding rows, with R rows positive and all others
        ' negative. Discount is the signed sum of Collection rows flagged LS under the same keys.
        ' That subquery gives NULL when there are no LS rows, and Val of the empty text then makes
        ' the discount 0.
        rs1 = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' ) Discount " & _
        " from Outstanding S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ' SUM without GROUP BY returns one row even when nothing matches; its NULL Amount
        ' marks the entry invalid.
        If rs1.Read AndAlso Not rs1("Amount") Is DBNull.Value Then
            ' The printed figure is Amount plus Discount. For example, Amount 1000 and Discount
            ' -50 print "Rs. 950.00", and CurDiscount keeps -50 for the Discount and Received rows
            ' of the table.
            DisplayStr = CStr(Val(rs1("Amount") & "") + Val(rs1("Discount") & ""))
            CurDiscount = Val(rs1("discount") & "")
            curAmount = Val(DisplayStr)
            DisplayStr = "Rs. " & Format(Val(curAmount), "0.00")
            YSi = YSi + 1
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 675, 20)
            e.Graphics.DrawString(DisplayStr, BoldFont12, Brushes.Black, Area, StrFormat)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 20)
                e.Graphics.DrawString(DisplayStr, BoldFont12, Brushes.Black, Area, StrFormat)
            End If

            ' The amount in words is built from the magnitude, so -250 gives the words for 250;
            ' the sign appears only in the figure line above.
            If Val(curAmount) < 0 Then
                DisplayStr = SKPer.NoToWord(Val(curAmount) * -1)
            Else
                DisplayStr = SKPer.NoToWord(Val(curAmount))
            End If
            YSi = YSi + 1

            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 675, 20)
            e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)

            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 20)
                e.Graphics.DrawString(DisplayStr, RegFont9, Brushes.Black, Area, StrFormat)
            End If

            YSi = YSi + 1

            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, YSi * YrDataCnt + interss, 760, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, (YSi + 37) * 15 + interss, 760, (YSi + 37) * 15 + interss)
            End If

            ' LSet pads or truncates on the right and RSet right-aligns within the width, so
            ' remarks are cut at 43 characters. The type with its cheque or chit numbers is cut at
            ' 30, and the amount is right-aligned in 13.
            YPrintwords(0) = LSet(TRemarks, 43)
            YPrintwords(1) = LSet("", 13)
            YPrintwords(2) = RSet("", 7)
            YPrintwords(3) = RSet("", 14)
            YPrintwords(4) = RSet("", 10)
            YPrintwords(5) = RSet("", 10)
            YPrintwords(6) = LSet(Trim(curTransType) & " " & Trim(CurChqNo), 30)
            YPrintwords(7) = RSet(Format(Val(curAmount), "0.00"), 13)
            DisplayStr = YPrintwords(0) & " " & YPrintwords(6) & " " & YPrintwords(7)
            YSi = YSi + 1

            DisplayStr = Trim(YPrintwords(0))
            ' The payment row is drawn 8 units above its slot. Remarks sit at the left in a
            ' 310-wide box, the type and number are right-aligned in the box from PrintLeft + 130
            ' to PrintLeft + 440, and the amount is right-aligned from PrintLeft + 440 to
            ' PrintLeft + 545.
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + (interss - 8), 310, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)

            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + (interss - 8), 310, 20)
                e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            End If

            DisplayStr = YPrintwords(6)
            Area = New RectangleF(PrintLeft + 5 + 125, YSi * YrDataCnt + (interss - 8), 310, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormatD)

            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5 + 125, (YSi + 37) * 15 + (interss - 8), 310, 20)
                e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormatD)
            End If

            DisplayStr = YPrintwords(7)
            Area = New RectangleF(PrintLeft + 5 + 435, YSi * YrDataCnt + (interss - 8), 105, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormatD)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5 + 435, (YSi + 37) * 15 + (interss - 8), 105, 20)
                e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormatD)
            End If

            YSi = YSi + 1

            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, YSi * YrDataCnt + interss, 760, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 + -27, (YSi + 37) * 15 + interss, 760, (YSi + 37) * 15 + interss)
            End If
            'To Print Cheque No
            If curTransType = "CHEQUE" Then

                ' The realization notice takes an extra row only for cheque payments, so every
                ' later row of a cheque receipt sits one row lower.
                DisplayStr = "Cheques Are Subjected To Realization"
                YSi = YSi + 1
                Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 675, 20)
                e.Graphics.DrawString(DisplayStr, BoldFont9, Brushes.Black, Area, StrFormat)
                If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                    Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 20)
                    e.Graphics.DrawString(DisplayStr, BoldFont9, Brushes.Black, Area, StrFormat)
                End If
            End If
            ' The bill table switches to the regular 9-point monospaced font.
            boldShortName.Dispose()
            boldShortName = New Font("Lucida Console", 9, FontStyle.Regular)

            YSi = YSi + 1
            DisplayStr = "Against Bill Details"
            Area = New RectangleF(PrintLeft + 5, YSi * YrDataCnt + interss, 675, 20)
            e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                Area = New RectangleF(PrintLeft + 5, (YSi + 37) * 15 + interss, 675, 20)
                e.Graphics.DrawString(DisplayStr, RegFont10, Brushes.Black, Area, StrFormat)
            End If

            ' Header column widths are 5 + 14 + 12 + 15 = 46 characters. Each row is drawn as one
            ' string in a monospaced font, which is what keeps the columns aligned.
            YPrintwords(0) = LSet("Sno.", 5)
            YPrintwords(1) = LSet("BillNo", 14)
            YPrintwords(2) = LSet("Date", 12)
            YPrintwords(3) = RSet("Amount", 15)

            ' Table rules stop at x = 585, narrower than the 760-wide rules above the table.
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, YSi * YrDataCnt + interss + 15, 585, YSi * YrDataCnt + interss + 15)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, (YSi + 37) * 15 + interss + 15, 585, (YSi + 37) * 15 + interss + 15)
            End If

            YSi = YSi + 1
            DisplayStr = YPrintwords(0) & YPrintwords(1) & YPrintwords(2) & YPrintwords(3)

            e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, (YSi + 37) * 15 + interss)
            End If

            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, YSi * YrDataCnt + interss + 15, 585, YSi * YrDataCnt + interss + 15)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, (YSi + 37) * 15 + interss + 15, 585, (YSi + 37) * 15 + interss + 15)
            End If
        Else
            ' With no Amount row the entry is rejected. The page is still output with only the
            ' header and customer lines drawn so far.
            MsgBox("Invalid Entry")
            rs1.Close()
            FileClose(1)
            DisposeAll(BlackPen, MainBrush, StrFormat, StrFormatD, StrFormatc, RegFont6, BoldFont6, RegFont8, BoldFont8, RegFont9, BoldFont9, RegFont10, BoldFont10, RegFont11, BoldFont11, RegFont12, BoldFont12, RegFont14, BoldFont14, boldFontTR, boldShortName)
            Exit Sub
        End If
        rs1.Close()

        ' Each matching Outstanding row becomes one table row. RecIssNo1 is the RecIssNo of the
        ' earliest non-deleted Outstanding row for the same BillNo, ordered by Rdate, updated and
        ' uptime, and the BillNo column shows that number rather than the row's own.
        rs1 = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S where refno=" & Val(PrRefNo) & " and RecIssNo=" & Val(PrBillNo) & " and yearcontrol='" & Replace(Trim(YMainDB), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & PrDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        r = 0
        Do While rs1.Read
            r = r + 1
            YPrintwords(0) = LSet(CStr(r), 5)
            DisplayStr = ""
            If rs1("RecIssNo1") IsNot DBNull.Value Then
                DisplayStr = rs1("RecIssNo1") & ""
            End If
            YPrintwords(1) = LSet(Trim(DisplayStr), 14)
            DisplayStr = ""
            If rs1("BillDate") IsNot DBNull.Value Then
                DisplayStr = Format(rs1("BillDate"), "dd/MMM/yyyy")
            End If
            YPrintwords(2) = LSet(Trim(DisplayStr), 12)
            DisplayStr = ""
            If rs1("Amount") IsNot DBNull.Value Then
                DisplayStr = rs1("Amount") & ""
            End If
            ' Rows whose RecIss is not R are negated. For example, an R row of 600 and another row
            ' of 100 print 600.00 and -100.00, and the total becomes 500.00.
            If UCase(Trim(rs1("RecIss") & "")) = "R" Then
            Else
                DisplayStr = Val(DisplayStr) * -1
            End If

            YPrintwords(3) = RSet(Format(Val(DisplayStr), "0.00"), 15)
            ' gTot sums the same signed amounts under the same filters as the Amount sum, so the
            ' Total row matches the Amount part of the printed figure.
            gTot = gTot + Val(DisplayStr)
            DisplayStr = ""
            YSi = YSi + 1
            DisplayStr = YPrintwords(0) & YPrintwords(1) & YPrintwords(2) & YPrintwords(3)
            e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, (YSi + 37) * 15 + interss)
            End If
        Loop
        rs1.Close()
        e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, YSi * YrDataCnt + interss + 15, 585, YSi * YrDataCnt + interss + 15)
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, (YSi + 37) * 15 + interss + 15, 585, (YSi + 37) * 15 + interss + 15)
        End If

        YPrintwords(0) = LSet("", 5)
        YPrintwords(1) = LSet("Total", 14)
        YPrintwords(2) = LSet("", 12)
        YPrintwords(3) = RSet(Format(Val(gTot), "0.00"), 15)
        DisplayStr = ""

        YSi = YSi + 1

        DisplayStr = YPrintwords(0) & YPrintwords(1) & YPrintwords(2) & YPrintwords(3)
        e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, YSi * YrDataCnt + interss)
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, (YSi + 37) * 15 + interss)
        End If

        ' The Discount and Received rows appear only when the discount is non-zero. Received is
        ' gTot + CurDiscount, for example 1000 + (-50) = 950.00, the same value as the figure
        ' printed above.
        If Val(CurDiscount) <> 0 Then

            YPrintwords(0) = LSet("", 5)
            YPrintwords(1) = LSet("Discount", 14)
            YPrintwords(2) = LSet("", 12)
            YPrintwords(3) = RSet(Format(Val(CurDiscount), "0.00"), 15)
            DisplayStr = ""

            YSi = YSi + 1

            DisplayStr = YPrintwords(0) & YPrintwords(1) & YPrintwords(2) & YPrintwords(3)
            e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, (YSi + 37) * 15 + interss)
            End If

            YSi = YSi + 1

            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, YSi * YrDataCnt + interss, 585, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, (YSi + 37) * 15 + interss, 585, (YSi + 37) * 15 + interss)
            End If

            YPrintwords(0) = LSet("", 5)
            YPrintwords(1) = LSet("Received", 14)
            YPrintwords(2) = LSet("", 12)
            YPrintwords(3) = RSet(Format(Val(gTot) + Val(CurDiscount), "0.00"), 15)

            DisplayStr = ""
            YSi = YSi + 1
            DisplayStr = YPrintwords(0) & YPrintwords(1) & YPrintwords(2) & YPrintwords(3)
            e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, YSi * YrDataCnt + interss)
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(DisplayStr, boldShortName, Brushes.Black, PrintLeft + 5, (YSi + 37) * 15 + interss)
            End If
        End If

        ' The closing rule sits one row below the last table row, whichever of the Total or
        ' Received rows that was.
        YSi = YSi + 1

        e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, YSi * YrDataCnt + interss, 585, YSi * YrDataCnt + interss)
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(Pens.Gray, PrintLeft + 10 - 27, (YSi + 37) * 15 + interss, 585, (YSi + 37) * 15 + interss)
        End If

        ' Ends the job after this page. DisposeAll releases the pen, brush, formats and fonts
        ' created at the top, including the newest boldShortName.
        e.HasMorePages = False
        DisposeAll(BlackPen, MainBrush, StrFormat, StrFormatD, StrFormatc, RegFont6, BoldFont6, RegFont8, BoldFont8, RegFont9, BoldFont9, RegFont10, BoldFont10, RegFont11, BoldFont11, RegFont12, BoldFont12, RegFont14, BoldFont14, boldFontTR, boldShortName)
    End Sub


End Class
