' Draws a one-page receipt for an outstanding-account collection whenever the SKPrint document
' asks for a page. The reference number, receipt/issue number, year and date are read from the
' first lines of SupSalPrint.txt. They are then used as filters in every SQL query the page makes:
' the customer block, the heading, the payment mode from Collection rows, the signed total and the
' per-bill rows from Outstanding. For four company codes, each element is drawn twice, 37 rows of
' 15 units apart, so one sheet carries two copies; other codes get a single copy with wider
' spacing. A single row cursor, linemin, moves down as each block is drawn, so the order of the
' blocks fixes where each one lands on the page.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the PrintPage event, so it runs once for each page the print system requests. It
    ''' gets all its input from the text file and the database, not from fields set by the caller.
    ''' The only shared state it writes is the class-level selectrow counter.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Dsum As Double
        Dim DRefNo, DRecIssNo As Double
        Dim acname As String
        Dim prdate As Date
        ' Row height in page units: 20 for the single-copy layout and 15 for the two-copy layout.
        ' A row's y coordinate is linemin * billRow + dd.
        Dim billRow As Integer
        ' Left x origin for nearly every drawn element. It starts at 210 and becomes 30 in the
        ' two-copy layout.
        Dim RowLine As Integer
        ' Row cursor. Each block bumps it before drawing, so inserting or removing a block shifts
        ' everything below it.
        Dim linemin As Integer
        Dim format7, format10, format3, format1, format4 As System.Drawing.Font
        Dim format8 As System.Drawing.Font
        Dim format5 As System.Drawing.Font
        Dim BoldFontreport As System.Drawing.Font
        Dim boldfont21, BoldFont12, boldfont18, Boldfont10 As System.Drawing.Font
        Dim format2 As System.Drawing.Font
        Dim format6 As System.Drawing.Font
        Dim BoldFont16, BoldFont As System.Drawing.Font
        Dim pen As System.Drawing.Pen
        Dim Br As System.Drawing.SolidBrush
        Dim sf As StringFormat
        Dim sf1 As StringFormat
        Dim sf3 As StringFormat
        Dim rect As System.Drawing.RectangleF
        Dim Rs As SqlDataReader
        Dim cashcard As String
        Dim bflag As Boolean
        Dim printline As String = ""

        bflag = False
        ' Top margin added to every y coordinate: 10 for one copy, 30 for two copies.
        Dim dd As Integer = 10
        RowLine = 210
        linemin = 0
        ' Three string formats for left-, right- and centre-aligned text. LineLimit stops a string
        ' from drawing a partly clipped last line when it overflows its rectangle.
        sf = New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.FormatFlags = StringFormatFlags.LineLimit
        sf1 = New StringFormat
        sf1.Alignment = StringAlignment.Far
        sf1.FormatFlags = StringFormatFlags.LineLimit
        sf3 = New StringFormat
        sf3.Alignment = StringAlignment.Center
        sf3.FormatFlags = StringFormatFlags.LineLimit
        rect = New RectangleF(80, 0, 150, 15)
        pen = New System.Drawing.Pen(System.Drawing.Color.Black, 1)
        format1 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        format2 = New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        format3 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        format4 = New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        format7 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        BoldFont = New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        boldfont21 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        BoldFont12 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        format10 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        format6 = New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        format8 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        BoldFont16 = New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        BoldFontreport = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        boldfont18 = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        format5 = New Font("Times New Roman", 16, FontStyle.Bold)
        Boldfont10 = New Font("Lucida Console", 10, FontStyle.Bold)
        Br = New System.Drawing.SolidBrush(System.Drawing.Color.Black)
        billRow = 20
        ' Scratch slots for fixed-width column text built with LSet/RSet and joined into one
        ' printed line.
        Dim ArrLine(10) As String
        Dsum = 0
        Dim wNo As String = ""
        Dim YearFile As String = ""
        ' The file holds one "label:value" pair per line. Only the first five lines are read by
        ' position, and any later lines are skipped.
        FileOpen(1, conset.SKCurDir + "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.[Default], Len(1))
        Dim FF1 As Integer = 0
        ' FF1 counts lines, so each value is picked by its line position and not by its label.
        While Not [EOF](1)
            FF1 += 1
            conset.ap = LineInput(1)
            If FF1 = 1 Then
                ' Takes everything after the first colon. If a line has no colon, InStr gives 0
                ' and the whole line is used. The text is converted implicitly to Double, so a
                ' non-numeric value throws here.
                DRefNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf FF1 = 2 Then
                DRecIssNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf FF1 = 3 Then
                wNo = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf FF1 = 4 Then
                ' Doubles any single quote so the year can sit inside a quoted SQL literal in the
                ' queries below.
                YearFile = Replace(Mid(conset.ap, InStr(1, conset.ap, ":") + 1), "'", "''")
            ElseIf FF1 = 5 Then
                ' Converts the text after the colon to a Date. Every query later renders it as
                ' day/abbreviated month/four-digit year text to match the rdate column.
                Dim Dtks As Date = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)
                prdate = Dtks.ToString("dd/MMM/yyyy")
            End If
        End While
        ' Closes file number 1 before any drawing, so the same number is free if the handler runs
        ' again.
        FileClose(1)

        linemin = 0

        linemin = linemin + 0
        acname = ""
        ' Two-copy layout. Each element in this branch is drawn at row linemin and again at row
        ' linemin + 37. With 15-unit rows the second copy sits 555 units lower. For example, row 5
        ' lands at y 105 and its twin at y 660.
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            billRow = 15
            linemin = -3

            dd = 30
            ' Only the second assignment takes effect, so the left origin is 30 in this layout.
            RowLine = 60
            RowLine = 30
            ' Finds the customer through the first Outstanding row that matches reference,
            ' receipt/issue number, year and date, skipping rows whose de column is 'Y'. The
            ' reader comes from the main database connection.
            Rs = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " + conset.TRANDB + ".Dbo.Outstanding S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "') ", conset.MainCon)
            If Rs.Read = True Then

                linemin = linemin + 1
                ' A blank salutation falls back to "Mr/Ms". The result, such as "Mr/Ms : <name>",
                ' is also kept in acname for the "Received with thanks" line further down.
                printline = IIf(Trim(Rs!Salutation & "") = "", "Mr/Ms", Trim(Rs!Salutation & "")) & " : " & Rs!Cusname & ""
                acname = printline
                ' Customer lines start at x = RowLine + 105 = 135. With linemin starting at -3 and
                ' bumped to -2, the name row has y = -2 * 15 + 30 = 0.
                rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 25)
                e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                ' Same text 37 rows lower, which gives the second copy on the sheet.
                rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 25)
                e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                ' Each reassignment of Boldfont10 disposes the previous Font first, so only the
                ' latest instance is left for DisposeAll at the end.
                Boldfont10.Dispose()
                Boldfont10 = New Font("Lucida Console", 9, FontStyle.Bold)

                ' The Cof line is printed only when it is non-blank, so missing fields never leave
                ' empty rows in the address block.
                printline = Trim(Rs!Cof & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                ' Door number and first address line share one row. The comma is added only when
                ' both parts are present, e.g. "12, Main Road", "12" or "Main Road".
                printline = ""
                printline = Trim(Rs!DoorNo & "")
                If Trim(printline) <> "" And Trim(Rs!Add1 & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = printline + Trim(Rs!Add1 & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If


                ' Second and third address lines are joined by the same rule. The row is dropped
                ' when both are blank.
                printline = Trim(Rs!Add2 & "")
                If Trim(printline) <> "" And Trim(Rs!add3 & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!add3 & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = ""
                ' Builds "Area, City-Pincode". Each separator is added only when text exists
                ' before it and the next part is non-blank. For example, area "A", city "" and
                ' pincode "1" give "A" and then "A-1"; pincode "1" alone gives "1".
                printline = Trim(Rs!Area & "")
                If Trim(printline) <> "" And Trim(Rs!City & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!City & "")
                If Trim(printline) <> "" And Trim(Rs!Pincode & "") <> "" Then
                    printline = printline + "-"
                End If
                printline = Trim(printline) + Trim(Rs!Pincode & "")
                ' Keeps a row that would hold only a dash from being drawn.
                If Trim(printline) <> "" And Trim(printline) <> "-" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                ' Mobile and phone numbers share one row in a larger font, joined by a comma only
                ' when both are present.
                printline = Trim(Rs!Cell & "")
                If Trim(printline) <> "" And Trim(Rs!Phone & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!Phone & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
                End If

                ' Builds "GSTIN : x, PAN NO : y". Each part appears only when its column is
                ' non-blank, and the comma appears only when both exist.
                printline = Trim(Rs!GstNos & "")
                If Trim(Rs!GstNos & "") <> "" Then
                    printline = "GSTIN : " + Trim(Rs!GstNos & "")
                End If
                If Trim(printline) <> "" And Trim(Rs!PanNo & "") <> "" Then
                    printline = printline + ", "
                End If
                If Trim(Rs!PanNo & "") <> "" Then
                    printline = printline + "PAN NO : " + Trim(Rs!PanNo & "")
                End If
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5 + 100, linemin * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                    rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * (15) + dd, 475, 20)
                    e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                End If
            Else
                ' With no customer row, the cursor jumps straight to the row where the header
                ' begins.
                linemin = 4
            End If

            ' Puts a floor under the cursor so the header never rises into the customer block. For
            ' example, a name-only customer leaves linemin at -2, which becomes 4 here.
            If linemin < 4 Then
                linemin = 4
            End If

            linemin = linemin + 1

            ' Gray rule under the customer block. It sits 10 units below the row top and spans
            ' from the left origin to x 790, once for each copy.
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 0, linemin * (15) + (dd + 10), 790, linemin * (15) + dd + 10)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 0, (linemin + 37) * (15) + (dd + 10), 790, (linemin + 37) * (15) + dd + 10)

            ' Heading, bill number and date all share this one row. The heading is centred across
            ' 675 units, bill number is at the left, and date is at x = RowLine + 540.
            linemin = linemin + 1
            printline = "OUTSTANDING RECEIPT"
            rect = New RectangleF(RowLine + 5, linemin * 15 + dd, 675, 40)
            e.Graphics.DrawString(printline, boldfont18, System.Drawing.Brushes.Black, rect, sf3)
            rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 40)
            e.Graphics.DrawString(printline, boldfont18, System.Drawing.Brushes.Black, rect, sf3)


            printline = "BILL NO"
            rect = New RectangleF(RowLine + 5, linemin * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)

            printline = ":"
            rect = New RectangleF(RowLine + 5 + 100, linemin * 15 + dd, 10, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 5 + 100, (linemin + 37) * 15 + dd, 10, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)

            ' The Double receipt/issue number is printed as its default string form.
            printline = DRecIssNo
            rect = New RectangleF(RowLine + 5 + 110, linemin * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 5 + 110, (linemin + 37) * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)



            ' The date label, colon and value sit at offsets 540, 640 and 650 from the left
            ' origin, mirroring the bill-number trio at 5, 105 and 115.
            printline = "DATE"
            rect = New RectangleF(RowLine + 540, linemin * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 540, (linemin + 37) * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)

            printline = ":"
            rect = New RectangleF(RowLine + 540 + 100, linemin * 15 + dd, 10, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 540 + 100, (linemin + 37) * 15 + dd, 10, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)

            printline = Format(prdate, "dd/MMM/yyyy")
            rect = New RectangleF(RowLine + 540 + 110, linemin * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            rect = New RectangleF(RowLine + 540 + 110, (linemin + 37) * 15 + dd, 100, 20)
            e.Graphics.DrawString(printline, format6, System.Drawing.Brushes.Black, rect, sf)
            ' Leaves a blank row before the rule that closes the header.
            linemin = linemin + 2

            Boldfont10.Dispose()
            Boldfont10 = New Font("Lucida Console", 9, FontStyle.Bold)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 0, linemin * 15 + dd, 790, linemin * 15 + dd)
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 0, (linemin + 37) * 15 + dd, 790, (linemin + 37) * 15 + dd)

        Else
            ' Single-copy layout. Bill number and bill date come first, at rows 0 and 1, so they
            ' land at y 10 and y 30 with 20-unit rows and a 10-unit margin.
            printline = "BILL NO"
            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 100, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            printline = ":"
            rect = New RectangleF(RowLine + 5 + 100, linemin * billRow + dd, 10, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            printline = DRecIssNo
            rect = New RectangleF(RowLine + 5 + 110, linemin * billRow + dd, 100, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)


            linemin = linemin + 1

            printline = "BILL DATE"
            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 100, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            printline = ":"
            rect = New RectangleF(RowLine + 5 + 100, linemin * billRow + dd, 10, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            printline = Format(prdate, "dd/MMM/yyyy")
            rect = New RectangleF(RowLine + 5 + 110, linemin * billRow + dd, 100, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            linemin = linemin + 1

            ' The rule runs from RowLine - 17 (193) to x 760, slightly wider than the text column.
            e.Graphics.DrawLine(Pens.Gray, RowLine + 5 + 5 - 27, linemin * billRow + (dd + 10), 760, linemin * billRow + dd + 10)

            ' Same customer lookup as the two-copy branch. Here it is drawn once, at x = RowLine +
            ' 5.
            Rs = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " + conset.TRANDB + ".Dbo.Outstanding S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "') ", conset.MainCon)
            If Rs.Read = True Then
                linemin = linemin + 1
                printline = IIf(Trim(Rs!Salutation & "") = "", "Mr/Ms", Trim(Rs!Salutation & "")) & " : " & Rs!Cusname & ""
                acname = printline
                ' In this layout the customer name sits in the left column, directly under the
                ' bill number and date.
                rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 25)
                e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                Boldfont10.Dispose()
                Boldfont10 = New Font("Lucida Console", 9, FontStyle.Bold)


                ' The address, contact and tax-number lines below follow the same joining and
                ' skipping rules as the two-copy branch, but each row is drawn once.
                printline = Trim(Rs!Cof & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = ""
                printline = Trim(Rs!DoorNo & "")
                If Trim(printline) <> "" And Trim(Rs!Add1 & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = printline + Trim(Rs!Add1 & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = Trim(Rs!Add2 & "")
                If Trim(printline) <> "" And Trim(Rs!add3 & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!add3 & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = ""
                printline = Trim(Rs!Area & "")
                If Trim(printline) <> "" And Trim(Rs!City & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!City & "")
                If Trim(printline) <> "" And Trim(Rs!Pincode & "") <> "" Then
                    printline = printline + "-"
                End If
                printline = Trim(printline) + Trim(Rs!Pincode & "")
                If Trim(printline) <> "" And Trim(printline) <> "-" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = Trim(Rs!Cell & "")
                If Trim(printline) <> "" And Trim(Rs!Phone & "") <> "" Then
                    printline = printline + ", "
                End If
                printline = Trim(printline) + Trim(Rs!Phone & "")
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
                End If

                printline = Trim(Rs!GstNos & "")
                If Trim(Rs!GstNos & "") <> "" Then
                    printline = "GSTIN : " + Trim(Rs!GstNos & "")
                End If
                If Trim(printline) <> "" And Trim(Rs!PanNo & "") <> "" Then
                    printline = printline + ", "
                End If
                If Trim(Rs!PanNo & "") <> "" Then
                    printline = printline + "PAN NO : " + Trim(Rs!PanNo & "")
                End If
                If Trim(printline) <> "" Then
                    linemin = linemin + 1
                    rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 475, 20)
                    e.Graphics.DrawString(printline, BoldFont12, System.Drawing.Brushes.Black, rect, sf)
                End If
            Else
                ' With no customer row, four blank rows are reserved in place of the address
                ' block.
                linemin = linemin + 4
            End If

            ' Puts a floor under the cursor so the heading always starts at or below row 8 after
            ' the next increment.
            If linemin < 7 Then
                linemin = 7
            End If

            linemin = linemin + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, linemin * billRow + (dd + 10), 760, linemin * billRow + dd + 10)

            linemin = linemin + 1
            ' Takes the heading text from the Flag table entry matching the flag of the first
            ' Outstanding row. For example, a detail of "ADVANCE" prints "ADVANCE RECEIPT". A
            ' missing or blank detail prints "OUTSTANDING RECEIPT".
            Rs = SKDATA("Select (Select top 1 FlagDetail from " + conset.MAINDB + ".Dbo.Flag where flag=s.flag) Types,* from Outstanding S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' ", conset.TranCon)
            printline = ""
            If Rs.Read = True Then
                printline = Trim(Rs!types & "")
            End If
            If Trim(printline) <> "" Then
                printline = printline + " RECEIPT"
            Else
                printline = "OUTSTANDING RECEIPT"
            End If
            ' Centred across 525 units in the larger heading font. The rectangle is 40 units tall,
            ' so the cursor moves two rows afterwards.
            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 525, 40)
            e.Graphics.DrawString(printline, format5, System.Drawing.Brushes.Black, rect, sf3)
            linemin = linemin + 2
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, linemin * billRow + dd, 760, linemin * billRow + dd)

        End If


        Dim ToTamt As Double = 0
        linemin = linemin + 1
        ' acname is still blank when no customer row was found, which leaves just the fixed
        ' phrase.
        printline = "Received with thanks from " + acname
        rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 675, 20)
        e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
        ' Each "if compcode is one of the four" check below repeats the two-copy test, drawing the
        ' twin 37 fifteen-unit rows lower.
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
        End If
        ' These three values feed the payment row: stdeposit is the headline amount, GNarration
        ' the left-hand text, and ChqNo the reference shown after the payment mode.
        Dim stdeposit As Double = 0
        Dim GNarration As String = ""
        Dim ChqNo As String = ""
        ' Works out the payment mode by probing Collection rows flag by flag, in this order: R
        ' (CARD), Q (CHEQUE), O (ONLINE), CH (CHIT) and WO (WORN OUT). Anything else is cash. The
        ' first flag that returns a row decides the mode, and later probes are skipped.
        Rs = SKDATA("Select (Select top 1 CusName from " + conset.MAINDB + ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Flag,'')='R'", conset.TranCon)
        If Rs.Read = True Then
            cashcard = "CARD"
            ChqNo = Trim(Rs!ChqNo & "")
            GNarration = Trim(Rs!Acname & "") + " " + Trim(Rs!Remarks & "")
        Else
            ' The current reader is closed before the next query is run.
            Rs.Close()
            Rs = SKDATA("Select (Select top 1 CusName from " + conset.MAINDB + ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Flag,'')='Q'", conset.TranCon)
            If Rs.Read = True Then
                cashcard = "CHEQUE"
                ChqNo = Trim(Rs!ChqNo & "")
                GNarration = Trim(Rs!Acname & "") + " " + Trim(Rs!Remarks & "")
            Else
                Rs.Close()
                Rs = SKDATA("Select (Select top 1 CusName from " + conset.MAINDB + ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Flag,'')='O'", conset.TranCon)
                If Rs.Read = True Then
                    cashcard = "ONLINE"
                    ChqNo = Trim(Rs!ChqNo & "")
                    GNarration = Trim(Rs!Acname & "") + " " + Trim(Rs!Remarks & "")
                Else
                    Rs.Close()
                    Rs = SKDATA("Select (Select top 1 CusName from " + conset.MAINDB + ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Flag,'')='CH'", conset.TranCon)

                    ' selectrow is a class-level field, not a local, so it is reset before each
                    ' counting loop that uses it.
                    selectrow = 0
                    ' Every CH row contributes its Savno to ChqNo, joined by commas. Narration
                    ' keeps only the last row's remarks. For example, Savno 12 and 15 give ChqNo
                    ' "12,15".
                    While Rs.Read = True
                        cashcard = "CHIT"
                        If Trim(ChqNo) <> "" Then
                            ChqNo = ChqNo + ","
                        End If
                        ChqNo = ChqNo + Trim(Rs!Savno & "")
                        GNarration = Trim(Rs!Remarks & "")
                        selectrow = selectrow + 1
                    End While
                    Rs.Close()
                    ' Chit narration becomes the joined numbers followed by the remarks, such as
                    ' "12,15 <remarks>". The jump skips the worn-out and cash probes.
                    If cashcard = "CHIT" Then
                        GNarration = ChqNo + " " + GNarration
                        If selectrow > 0 Then
                            GoTo GetgoNext
                        End If
                    End If
                    ' Worn-out rows join their ChqNo values the same way. Their narration is
                    ' prefixed with "Bill No : ".
                    Rs = SKDATA("Select (Select top 1 CusName from " + conset.MAINDB + ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Flag,'')='WO'", conset.TranCon)
                    selectrow = 0
                    While Rs.Read = True
                        cashcard = "WORN OUT"
                        If Trim(ChqNo) <> "" Then
                            ChqNo = ChqNo + ","
                        End If
                        ChqNo = ChqNo + Trim(Rs!ChqNo & "")
                        GNarration = Trim(Rs!Remarks & "")
                        selectrow = selectrow + 1
                    End While
                    Rs.Close()
                    If cashcard = "WORN OUT" Then
                        GNarration = "Bill No : " + ChqNo + " " + GNarration
                        If selectrow > 0 Then
                            GoTo GetgoNext
                        End If
                    End If
                    ' Cash fallback. It takes the remarks of the first matching Collection row
                    ' that has any, and the mode text is fixed to "CASH RECEIVED".
                    Rs = SKDATA("Select * from Collection S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' and isnull(Remarks,'')<>'' ", conset.TranCon)
                    If Rs.Read = True Then
                        GNarration = Trim(Rs!Remarks & "")
                    End If
                    Rs.Close()
                    cashcard = "CASH RECEIVED"
                End If
            End If
        End If
' Every payment-mode path ends here. GNarration, ChqNo and cashcard are now set for the payment
' row.
GetgoNext:
        printline = "Receipt"
        Dim LSDiscount As Double = 0
        selectrow = 0
        Dim Sumamt As Double = 0
        Dim tcreditsale As Double = 0
        LSDiscount = 0
        ' Amount sums the Outstanding rows with RecIss R counted as positive and any other RecIss
        ' as negative. Discount is the same signed sum over the Collection rows flagged LS. The
        ' headline figure is Amount + Discount. Example: Amount 10000 and Discount -250 print Rs.
        ' 9750.00. With no matching rows Amount is NULL and the entry is refused as invalid; a
        ' NULL Discount reads as 0 through Val.
        Rs = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' ) Discount  from Outstanding S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' ", conset.TranCon)
        ' The amount block is drawn only when a row comes back and its Amount is not NULL.
        ' Otherwise the Else path aborts the page.
        If Rs.Read = True AndAlso Not Rs!Amount Is DBNull.Value Then
            ' The sum is held as text in printline and read back with Val into stdeposit. The
            ' signed discount is kept separately for the bill table.
            printline = Val(Rs!Amount & "") + Val(Rs!Discount & "")
            LSDiscount = Val(Rs!discount & "")
            stdeposit = Val(printline)
            ' Drawn in the bold 12-point font as "Rs. " plus two decimals, e.g. "Rs. 9750.00".
            printline = "Rs. " + Format(Val(stdeposit), "0.00")
            linemin = linemin + 1
            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 675, 20)
            e.Graphics.DrawString(printline, BoldFont16, System.Drawing.Brushes.Black, rect, sf)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 20)
                e.Graphics.DrawString(printline, BoldFont16, System.Drawing.Brushes.Black, rect, sf)
            End If
            ' A negative total is negated before being passed to NoToWord, so the text line shows
            ' the magnitude. For example, -500 passes 500.
            If Val(stdeposit) < 0 Then
                printline = conset.SKPer.NoToWord(Val(stdeposit) * -1)
            Else
                printline = conset.SKPer.NoToWord(Val(stdeposit))
            End If
            ' Leaves one blank row between the figure and the line below it.
            linemin = linemin + 2

            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 675, 20)
            e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 20)
                e.Graphics.DrawString(printline, format7, System.Drawing.Brushes.Black, rect, sf)
            End If
            linemin = linemin + 1

            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, linemin * billRow + dd, 760, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, (linemin + 37) * 15 + dd, 760, (linemin + 37) * 15 + dd)
            End If

            ' LSet pads or cuts the narration to exactly 43 characters, and the printed text is
            ' trimmed afterwards, so narration longer than 43 characters is cut off.
            ArrLine(0) = LSet(GNarration, 43)
            ArrLine(1) = LSet("", 13)
            ArrLine(2) = RSet("", 7)
            ArrLine(3) = RSet("", 14)
            ArrLine(4) = RSet("", 10)
            ArrLine(5) = RSet("", 10)
            ' Mode and reference form one string, e.g. "CHEQUE 123456" or "CHIT 12,15". It is
            ' padded or cut to 30 characters.
            ArrLine(6) = LSet(Trim(cashcard) + " " + Trim(ChqNo), 30)
            ArrLine(7) = RSet(Format(Val(stdeposit), "0.00"), 13)
            printline = ArrLine(0) + " " + ArrLine(6) + " " + ArrLine(7)
            linemin = linemin + 1
            printline = Trim(ArrLine(0))
            ' Moving the row up by 8 units (dd - 8) lifts the payment row closer to the rule drawn
            ' just above it.
            rect = New RectangleF(RowLine + 5, linemin * billRow + (dd - 8), 310, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + (dd - 8), 310, 20)
                e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            End If
            printline = ArrLine(6)
            ' Right-aligned in a 310-wide box starting at RowLine + 130. Its right edge ends at
            ' RowLine + 440, where the amount column begins.
            rect = New RectangleF(RowLine + 5 + 125, linemin * billRow + (dd - 8), 310, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf1)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5 + 125, (linemin + 37) * 15 + (dd - 8), 310, 20)
                e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf1)
            End If
            printline = ArrLine(7)
            ' The amount is right-aligned in a 105-wide box, so its right edge sits at RowLine +
            ' 545.
            rect = New RectangleF(RowLine + 5 + 435, linemin * billRow + (dd - 8), 105, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf1)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5 + 435, (linemin + 37) * 15 + (dd - 8), 105, 20)
                e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf1)
            End If
            linemin = linemin + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, linemin * billRow + dd, 760, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 + -27, (linemin + 37) * 15 + dd, 760, (linemin + 37) * 15 + dd)
            End If

            ' Only the cheque mode adds a realization note below the payment row.
            If cashcard = "CHEQUE" Then
                printline = "Cheques Are Subjected To Realization"
                linemin = linemin + 1
                rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 675, 20)
                e.Graphics.DrawString(printline, BoldFont, System.Drawing.Brushes.Black, rect, sf)
                If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                    rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 20)
                    e.Graphics.DrawString(printline, BoldFont, System.Drawing.Brushes.Black, rect, sf)
                End If
            End If
            ' The bill table uses a regular 9-point Boldfont10. LSet/RSet columns line up only
            ' because this face is fixed-width.
            Boldfont10.Dispose()
            Boldfont10 = New Font("Lucida Console", 9, FontStyle.Regular)
            linemin = linemin + 1
            printline = "Against Bill Details"
            rect = New RectangleF(RowLine + 5, linemin * billRow + dd, 675, 20)
            e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                rect = New RectangleF(RowLine + 5, (linemin + 37) * 15 + dd, 675, 20)
                e.Graphics.DrawString(printline, boldfont21, System.Drawing.Brushes.Black, rect, sf)
            End If

            ' Column widths are 5, 14, 12 and 15 characters, 46 in total. Detail, total, discount
            ' and received lines reuse the same widths so they stay aligned under these headings.
            ArrLine(0) = LSet("Sno.", 5)
            ArrLine(1) = LSet("BillNo", 14)
            ArrLine(2) = LSet("Date", 12)
            ArrLine(3) = RSet("Amount", 15)
            linemin = linemin + 1
            ' Table rules stop at x 585, narrower than the rules above, to match the 46-character
            ' table width.
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, linemin * billRow + dd, 585, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, (linemin + 37) * 15 + dd, 585, (linemin + 37) * 15 + dd)
            End If
            linemin = linemin + 1
            printline = ArrLine(0) + ArrLine(1) + ArrLine(2) + ArrLine(3)
            e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, (linemin + 37) * 15 + dd)

            End If
            linemin = linemin + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, linemin * billRow + dd, 585, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, (linemin + 37) * 15 + dd, 585, (linemin + 37) * 15 + dd)
            End If
        Else
            ' An entry with no Outstanding amount is refused. Resources are released and the page
            ' is left without the bill table.
            MsgBox("Invalid Entry")
            Rs.Close()
            FileClose(1)
            DisposeAll(format1, format2, format3, format4, format5, format6, format7, format8, format10, BoldFont, boldfont21, BoldFont12, BoldFont16, BoldFontreport, boldfont18, Boldfont10, pen, Br, sf, sf1, sf3)
            Exit Sub
        End If
        Rs.Close()

        ' RecIssNo1 is the receipt/issue number of the earliest non-deleted Outstanding row for
        ' the same BillNo, ordered by Rdate, updated and uptime. That number, not this row's own,
        ' is printed in the BillNo column.
        Rs = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S where refno=" & Val(DRefNo) & " and RecIssNo=" & Val(DRecIssNo) & " and yearcontrol='" & Trim(YearFile) & "' and isnull(de,'')<>'Y' and rdate='" + prdate.ToString("dd/MMM/yyyy") + "' ", conset.TranCon)
        selectrow = 0
        While Rs.Read
            selectrow = selectrow + 1
            ' Serial number left-justified in 5 characters, e.g. 1 becomes "1" followed by four
            ' spaces.
            ArrLine(0) = LSet(selectrow, 5)
            printline = ""

            ' NULL columns print as blanks instead of failing the string concatenation.
            If Not (Rs!RecIssNo1 Is System.DBNull.Value) Then
                printline = Rs!RecIssNo1 & ""
            End If

            ArrLine(1) = LSet(Trim(printline), 14)

            printline = ""

            If Not (Rs!BillDate Is System.DBNull.Value) Then
                printline = Format(Rs!BillDate, "dd/MMM/yyyy")
            End If

            ArrLine(2) = LSet(Trim(printline), 12)
            printline = ""
            If Not (Rs!Amount Is System.DBNull.Value) Then
                printline = Rs!Amount & ""
            End If
            ' Rows whose RecIss is not R are negated, matching the sign rule of the headline sum.
            ' For example, an issue of 300 prints "-300.00" and lowers Sumamt by 300.
            If UCase(Trim(Rs!RecIss & "")) <> "R" Then
                printline = Val(printline) * -1
            End If
            ArrLine(3) = RSet(Format(Val(printline), "0.00"), 15)

            ' Sumamt is the running signed total of the printed rows, shown on the Total line.
            Sumamt = Sumamt + Val(printline)

            printline = ""
            linemin = linemin + 1
            printline = ArrLine(0) + ArrLine(1) + ArrLine(2) + ArrLine(3)
            e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, (linemin + 37) * 15 + dd)
            End If
        End While
        linemin = linemin + 1
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, linemin * billRow + dd, 585, linemin * billRow + dd)
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, (linemin + 37) * 15 + dd, 585, (linemin + 37) * 15 + dd)
        End If
        ' The Total line reuses the column widths, with "Total" under BillNo and the sum
        ' right-aligned under Amount.
        ArrLine(0) = LSet("", 5)
        ArrLine(1) = LSet("Total", 14)
        ArrLine(2) = LSet("", 12)
        ArrLine(3) = RSet(Format(Val(Sumamt), "0.00"), 15)
        printline = ""
        linemin = linemin + 1
        printline = ArrLine(0) + ArrLine(1) + ArrLine(2) + ArrLine(3)
        e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, linemin * billRow + dd)
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, (linemin + 37) * 15 + dd)
        End If
        ' Discount and Received lines appear only when the LS discount is non-zero. For example,
        ' Total 10000.00 and Discount -250.00 give Received 9750.00, which matches the headline
        ' figure.
        If Val(LSDiscount) <> 0 Then
            ArrLine(0) = LSet("", 5)
            ArrLine(1) = LSet("Discount", 14)
            ArrLine(2) = LSet("", 12)
            ArrLine(3) = RSet(Format(Val(LSDiscount), "0.00"), 15)
            printline = ""
            linemin = linemin + 1
            printline = ArrLine(0) + ArrLine(1) + ArrLine(2) + ArrLine(3)
            e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, (linemin + 37) * 15 + dd)
            End If

            linemin = linemin + 1
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, linemin * billRow + dd, 585, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, (linemin + 37) * 15 + dd, 585, (linemin + 37) * 15 + dd)
            End If


            ArrLine(0) = LSet("", 5)
            ArrLine(1) = LSet("Received", 14)
            ArrLine(2) = LSet("", 12)
            ArrLine(3) = RSet(Format(Val(Sumamt) + Val(LSDiscount), "0.00"), 15)
            printline = ""
            linemin = linemin + 1
            printline = ArrLine(0) + ArrLine(1) + ArrLine(2) + ArrLine(3)
            e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, linemin * billRow + dd)
            If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
                e.Graphics.DrawString(printline, Boldfont10, System.Drawing.Brushes.Black, RowLine + 5, (linemin + 37) * 15 + dd)
            End If
        End If
        ' The closing rule is drawn under the table whether or not the discount lines were
        ' printed.
        linemin = linemin + 1
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, linemin * billRow + dd, 585, linemin * billRow + dd)
        If UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(System.Drawing.Pens.Gray, RowLine + 10 - 27, (linemin + 37) * 15 + dd, 585, (linemin + 37) * 15 + dd)
        End If
        ' Everything fits on one page, so printing stops after this call.
        e.HasMorePages = False
        ' Releases every font, pen, brush and string format created at the start, including the
        ' latest Boldfont10 instance.
        DisposeAll(format1, format2, format3, format4, format5, format6, format7, format8, format10, BoldFont, boldfont21, BoldFont12, BoldFont16, BoldFontreport, boldfont18, Boldfont10, pen, Br, sf, sf1, sf3)
    End Sub

End Class
