' Draws each printed page of a repair-smith receipt, estimate or order-advance receipt. The data
' comes from the form's DataSalView item grid and its DataColl payment grid, plus Customer rows
' read through MainCon and grouped Outstanding rows read through TranCon. The company code picks
' either a values-only layout for pre-printed stationery, which ends the job after one page, or a
' drawn letterhead followed by a shared layout. The shared layout prints the receipt number and
' customer block, then either an advance receipt or the item rows, a purchase list of R rows, tax,
' total and payment lines and, in the detailed layout, the advances held against the order.
' Class-level StartLine, the running Prn sums, TotSalesAmount, TotPurchaseAmount and the PURCHASE
' flag carry state from one PrintPage call to the next, so a page that fills up sets HasMorePages,
' returns, and the next call continues from that state.
Imports System.Data.SqlClient

Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of a repair-smith receipt, estimate or order-advance receipt. The print
    ''' engine calls it again for every page that sets HasMorePages, and each call redraws the
    ''' header and customer block. The item loops resume from the class-level StartLine, so it
    ''' must be zero before the first page of a new job.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' Prnstr1 is scratch text for every drawn string and for both SQL statements, so each
        ' block assigns it before it draws or queries.
        Dim Prnstr1 As String = ""
        ' These four strings pick branches further down. Type chooses between the detailed layout
        ' (C, WT, SR) and the fixed-width table, Eq equal to EQ marks an estimate, PrnBoth equal
        ' to ADVANCE RECEIPT chooses the order-advance layout, and PrnOrderNo filters the advance
        ' query. Type and PrnBoth are compared exactly, with no trimming or case folding. Eq is
        ' trimmed and upper-cased before each test, so "eq " also counts as an estimate.
        Dim Type As String = ""
        Dim Eq As String = ""
        Dim PrnBoth As String = ""
        Dim PrnOrderNo As String = ""
        ' TotSalesWt is only read below, by the Approximate Value row and by the Balance row of
        ' three company codes. A value of zero hides the first and sends the second to the same
        ' sales-minus-advances-minus-purchase formula that every other code uses.
        Dim TotSalesWt As Double = 0
        ' RsTemp is reassigned for each query and read forward with Read. The customer lookups use
        ' only the first row, while the advance loops keep reading until the reader runs out or
        ' the page fills.
        Dim RsTemp As SqlDataReader
        ' On a printer Graphics the default unit is 1/100 inch, so PrnLeft 60 is 0.6 inch and
        ' the rule lines running to 760 end at 7.6 inches.
        Dim PrnTop As Integer = 30
        Dim PrnLeft As Integer = 60
        ' PrnHeight is the 20-unit row pitch only where a position is written as i * PrnHeight:
        ' the pre-printed form and the receipt-number block. Other sections write 15 or 20 inline,
        ' so changing this value moves only those two areas.
        Dim PrnHeight As Integer = 20
        ' i is a row counter, not a coordinate. Each section turns it into y by multiplying by 15
        ' or 20 and adding PrnTop, and the code resets it to fixed rows several times, so the same
        ' i can mean different heights in different sections.
        Dim i As Integer = 0

        ' The three formats share LineLimit and differ only in alignment. StringFormat is
        ' left-aligned for labels, StringFormat1 is right-aligned so figures in the value column
        ' end flush at its right edge, and StringFormat2 is centred for the letterhead and titles.
        Dim StringFormat As New StringFormat
        Dim StringFormat1 As New StringFormat
        Dim StringFormat2 As New StringFormat
        StringFormat.Alignment = System.Drawing.StringAlignment.Near
        ' With LineLimit only whole lines that fit the rectangle are drawn. A 20-unit-high box
        ' shows a single line, and any wrapped remainder is dropped instead of clipped
        ' halfway.
        StringFormat.FormatFlags = StringFormatFlags.LineLimit
        StringFormat1.Alignment = System.Drawing.StringAlignment.Far
        StringFormat1.FormatFlags = StringFormatFlags.LineLimit
        StringFormat2.Alignment = System.Drawing.StringAlignment.Center
        StringFormat2.FormatFlags = StringFormatFlags.LineLimit
        Dim RectPrint As RectangleF
        RectPrint = New RectangleF(PrnLeft + 20, 0 * PrnHeight, 150, 15)

        Dim penBlack As New Pen(Color.Black, 1)
        ' If this font family is not installed, System.Drawing substitutes a default family
        ' and the text widths change. The fixed rectangle widths used below assume this font.
        Dim printFont6 As New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim printFont6Bold As New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim printFont8 As New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim printFont8Bold As New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim printFontPath As New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim printFontPathBold As New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim HeaderFont As New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim HeaderFontBold As New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim printFont As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim printFontbold As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim FooterFont As New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim FooterFontBold As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim printFont14 As New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim printFont14Bold As New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        ' Titles use a 16-point serif bold face in 40-unit-high boxes. At 1/100 inch per unit, 16
        ' points is about 22 units, so one line fits, and LineLimit drops a wrapped second line.
        Dim TitleFont As New Font("Times New Roman", 16, FontStyle.Bold)

        ' Text built with LSet and RSet is drawn in this fixed-pitch font. The padded fields
        ' line up as columns only because every character has the same width. With a
        ' proportional font the columns would drift.
        Dim printFont1 As New Font("Lucida Console", 10, FontStyle.Bold)
        Dim brush1 As New SolidBrush(Drawing.Color.Black)
        ' The underlined 10-point face has one use, the Advance Details heading on the pre-printed
        ' form.
        Dim PrnHead2Font As New Font("BebasNeue-Bold", 10, FontStyle.Underline)

        ' These codes print onto a pre-printed form. Only values are drawn, at fixed
        ' positions, with no labels or rule lines, and the sub exits at the end of this
        ' branch. Moving any rectangle here moves text off its printed box.
        Dim CompanyName1 As Boolean = (UCase(Trim(compcode)) = "SRRD0") Or (UCase(Trim(compcode)) = "SRRB4") Or (UCase(Trim(compcode)) = "SRRB5") Or (UCase(Trim(compcode)) = "SRRR0") Or (UCase(Trim(compcode)) = "SRRE0")
        If CompanyName1 = True Then
            ' On the pre-printed form rows are 20 units apart, and the bill number, bill date and
            ' due date all share row 9.
            i = 9
            Prnstr1 = PrnBillNo
            ' PrnTop drops from 30 to 25 for this branch only, and each header value adds a
            ' further 7 units, so row 9 lands at 9*20+25+7 = 212.
            PrnTop = 25
            ' The three header values sit at x = 210, 385 and 570 (PrnLeft 60 plus 50 plus 100,
            ' 275 or 460), each in a 100-wide, 20-high box.
            RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop + 7, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            Prnstr1 = PrnBillDate
            RectPrint = New RectangleF(PrnLeft + 50 + 275, (i * PrnHeight) + PrnTop + 7, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)
            ' Row 0 of DataSalView is read without a row-count check, so the grid must hold at
            ' least one row before printing starts.
            If Trim(DataSalView.Item("DueDate", 0).Value & "") <> "" Then
                ' The due date prints in dd/MMM/yyyy form with an abbreviated month name. A blank
                ' cell skips it and leaves that box empty.
                Prnstr1 = Format(DataSalView.Item("DueDate", 0).Value, "dd/MMM/yyyy")
                RectPrint = New RectangleF(PrnLeft + 50 + 460, (i * PrnHeight) + PrnTop + 7, 100, 20)
                e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)
            End If
            i = 23
            ' Val turns the customer code into a number before it is placed into the query. A
            ' code that doesn't parse becomes 0, and if nothing matches, the customer block is
            ' skipped.
            RsTemp = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            Dim FDueDate As String = ""
            If RsTemp.Read Then
                ' The customer name is on row 33, y = 33*20+25 = 685, in a 475-wide box from x =
                ' 210. Each later address line that has text takes the next row, and a blank one
                ' leaves no gap.
                i = 33
                ' The salutation and its " : " appear only when a salutation is stored. Salutation
                ' "X" gives "X : name", and a blank one gives only the name.
                Prnstr1 = IIf(Trim(RsTemp("Salutation") & "") = "", "", Trim(RsTemp("Salutation") & "") & " : ") & RsTemp("Cusname") & ""
                RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 25)
                e.Graphics.DrawString(Prnstr1, HeaderFontBold, Brushes.Black, RectPrint, StringFormat)

                printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                ' Cof has no label and prints on its own row directly under the name when it holds
                ' text.
                Prnstr1 = Trim(RsTemp("Cof") & "")

                If Trim(Prnstr1) <> "" Then
                    i = i + 1
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                End If
                Prnstr1 = ""
                ' The door number comes first. When Add1 is blank the line is just the door
                ' number, and when the door number is blank it is just Add1.
                Prnstr1 = Trim(RsTemp("DoorNo") & "")
                ' A comma is added only when both parts are present, so "A" and "B" print as
                ' "A, B", and a single part prints alone.
                If Trim(Prnstr1) <> "" And Trim(RsTemp("Add1") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
                Prnstr1 = Prnstr1 & Trim(RsTemp("Add1") & "")
                If Trim(Prnstr1) <> "" Then
                    i = i + 1
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                End If
                ' Trim runs after the comma is added, which strips the comma's trailing space.
                ' Add2 "A" and add3 "B" therefore print as "A,B", not "A, B" as on the door-number
                ' line.
                Prnstr1 = Trim(RsTemp("Add2") & "")
                If Trim(Prnstr1) <> "" And Trim(RsTemp("add3") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
                Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("add3") & "")
                If Trim(Prnstr1) <> "" Then
                    i = i + 1
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                End If

                Prnstr1 = ""
                ' The same Trim strips the space after the Area comma, so Area "A", City "B" and
                ' Pincode "1" print as "A,B-1". With only a pincode the line is just "1".
                Prnstr1 = Trim(RsTemp("Area") & "")
                If Trim(Prnstr1) <> "" And Trim(RsTemp("City") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
                Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("City") & "")
                ' The dash goes in only when there is text before the pincode, so the line
                ' reads "X, Y-Z".
                If Trim(Prnstr1) <> "" And Trim(RsTemp("Pincode") & "") <> "" Then Prnstr1 = Prnstr1 & "-"
                Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("Pincode") & "")
                If Trim(Prnstr1) <> "" And Trim(Prnstr1) <> "-" Then
                    i = i + 1
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                End If

                Prnstr1 = Trim(RsTemp("GstNos") & "")
                ' The GSTIN and PAN share one line, separated by a comma only when both are
                ' present. Each gets its own prefix only when its value is not empty.
                If Trim(RsTemp("GstNos") & "") <> "" Then Prnstr1 = "GSTIN : " & Trim(RsTemp("GstNos") & "")
                If Trim(Prnstr1) <> "" And Trim(RsTemp("PanNo") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
                If Not Trim(RsTemp("PanNo") & "") = "" Then Prnstr1 = Prnstr1 & "PAN NO : " & Trim(RsTemp("PanNo") & "")
                ' The GST line uses the 10-point bold header face, larger than the 9-point address
                ' rows, in the same 475-wide box on the next free row.
                If Trim(Prnstr1) <> "" Then
                    i = i + 1
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, HeaderFontBold, Brushes.Black, RectPrint, StringFormat)
                End If

                ' Cell and Phone join like the address parts, with Trim removing the space after
                ' the comma, so "C" and "P" print as "C,P".
                Prnstr1 = Trim(RsTemp("Cell") & "")
                If Trim(Prnstr1) <> "" And Trim(RsTemp("Phone") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
                Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("Phone") & "")
                ' The phone line is tested last but does not follow the GST line. It jumps to a
                ' fixed row, so the rows between the last address line and row 39 stay empty.
                If Trim(Prnstr1) <> "" Then
                    ' The phone line always goes on row 39, however many address lines were
                    ' printed above it. Row 39 is 39*20+25 = 805 units from the top.
                    i = 39
                    RectPrint = New RectangleF(PrnLeft + 50 + 100, (i * PrnHeight) + PrnTop, 475, 20)
                    e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)
                End If
            End If
            ' Same advance query as the general layout further down. R rows count as positive
            ' and other rows as negative, and rows with de = 'Y' are excluded. Apostrophes in
            ' the order number are doubled so the value stays inside the quoted literal.
            Prnstr1 = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
            Prnstr1 = Prnstr1 & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(PrnOrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            RsTemp = SKDATA(Prnstr1, TranCon)
            Dim RecIssAmt As Double = 0
            Dim RecIssWt As Double = 0
            r = 0

            ' The heading text is set here and drawn after CompanyName1 is recomputed, so the font
            ' choice below changes only the style, not the words.
            Prnstr1 = "Advance Details :"

            ' The heading sits at x = 125, y = 23*20+25 = 485. The advance rows use their own
            ' 15-unit formula and start 20 units below it.
            i = 23
            RectPrint = New RectangleF(PrnLeft + 5 + 60, (i * PrnHeight) + PrnTop, 475, 25)
            ' This list leaves out SRRE0, so that code gets a bold heading while the other
            ' four get an underlined one.
            CompanyName1 = (UCase(Trim(compcode)) = "SRRD0") Or (UCase(Trim(compcode)) = "SRRB4") Or (UCase(Trim(compcode)) = "SRRB5") Or (UCase(Trim(compcode)) = "SRRR0")
            If CompanyName1 = True Then
                e.Graphics.DrawString(Prnstr1, PrnHead2Font, Brushes.Black, RectPrint, StringFormat)
            Else
                e.Graphics.DrawString(Prnstr1, HeaderFontBold, Brushes.Black, RectPrint, StringFormat)
            End If
            ' i restarts at 0 so the advance rows count from 1 in their own formula, whatever row
            ' the customer block reached above.
            i = 0
            Do While RsTemp.Read
                r = r + 1
                If Type = "C" Then
                    i = i + 1
                    ' Amounts on the form use format "0", which rounds to whole rupees, so an Amt
                    ' of 1234.56 prints as 1235. The line reads date, receipt number and amount,
                    ' with the date as dd.MM.yyyy.
                    Prnstr1 = Format(RsTemp("Rdate"), "dd.MM.yyyy") & " / " & Trim(RsTemp("RecIssNo") & "") & " - " & Format(Val(RsTemp("Amt") & ""), "0")
                    ' Advance rows on the form start at y = 465 + 15*i + 25, so the first row
                    ' is at 505 and each later row is 15 units lower.
                    RectPrint = New RectangleF(PrnLeft + 5 + 60, 465 + (i * 15) + PrnTop, 600, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                Else
                    i = i + 1
                    ' A group with a non-zero weight also shows its rate to two decimals and its
                    ' weight to three. For example, Amt 5000, Rate 5000 and Wt 1 end in "- 5000 /
                    ' 5000.00 / 1.000 gm". A zero weight prints the short form used for type C.
                    If Val(RsTemp("Wt") & "") <> 0 Then
                        Prnstr1 = Format(RsTemp("Rdate"), "dd.MM.yyyy") & " / " & Trim(RsTemp("RecIssNo") & "") & " - " & Format(Val(RsTemp("Amt") & ""), "0") & " / " & Format(Val(RsTemp("Rate") & ""), "0.00") & " / " & Format(Val(RsTemp("Wt") & ""), "0.000") & " gm"
                        RectPrint = New RectangleF(PrnLeft + 5 + 60, 465 + (i * 15) + PrnTop, 600, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                    Else
                        Prnstr1 = Format(RsTemp("Rdate"), "dd.MM.yyyy") & " / " & Trim(RsTemp("RecIssNo") & "") & " - " & Format(Val(RsTemp("Amt") & ""), "0")
                        RectPrint = New RectangleF(PrnLeft + 5 + 60, 465 + (i * 15) + PrnTop, 600, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                    End If
                End If
                RecIssAmt = Val(RecIssAmt) + Val(RsTemp("Amt") & "")
                RecIssWt = Val(RecIssWt) + Val(RsTemp("wt") & "")
            Loop
            ' A pre-printed form is a single page, so the print job ends here and the general
            ' layout below is never drawn for these codes.
            e.HasMorePages = False
            Exit Sub
        ElseIf UCase(Trim(compcode)) = "SRRA7" Then
            Prnstr1 = "NORTHWIND ORNAMENTS"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, TitleFont, Brushes.Black, RectPrint, StringFormat2)

            ' The 16-point title takes two 15-unit rows, so the address starts at row 2, y =
            ' 2*15+30 = 60.
            i = i + 2
            Prnstr1 = "12, SAMPLE STREET, EXAMPLE TOWN - 600 000."
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 1
            Prnstr1 = "PH : 00000 00000, 00000 00001"
            ' The phone and GSTIN lines add 5 and 10 units to their rows, which opens small gaps:
            ' phone at 3*15+30+5 = 80 and GSTIN at 4*15+30+10 = 100.
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 5, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 1
            Prnstr1 = "GSTIN : 00AAAAA0000A0A0"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 10, 675, 40)
            ' GSTIN uses the 12-point footer face, the largest text in the letterhead after the
            ' 16-point title.
            e.Graphics.DrawString(Prnstr1, FooterFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 2
            ' The rule line sits at 6*15+30+10 = 130 units, just under the GSTIN line.
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
        ElseIf UCase(Trim(compcode)) = "SRRB8" Then
            Prnstr1 = "CONTOSO BULLION HOUSE"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, TitleFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 2
            Prnstr1 = "Regd. Office : 1/1, Sample Complex, Example Street, Sample City - 600 001."
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 1
            Prnstr1 = "Showroom : Example Nagar, Sample Main Road, Sample City - 600 002."
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)
            ' The extra showroom row pushes the cell line to row 4, y = 4*15+30+5 = 95, and GSTIN
            ' to row 5, y = 5*15+30+10 = 115.
            i = i + 1
            Prnstr1 = "CELL : 00000 00002"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 5, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)
            i = i + 1
            Prnstr1 = "GSTIN : 00BBBBB0000B0B0"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 10, 675, 40)
            e.Graphics.DrawString(Prnstr1, FooterFont, Brushes.Black, RectPrint, StringFormat2)
            i = i + 2
            i = i + 1
            ' This letterhead uses two more rows than the others, so its rule line sits at
            ' 8*15+40 = 160 units.
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
        ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
            Prnstr1 = "Fabrikam Merchants"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, TitleFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 2
            Prnstr1 = "9/9, Example Colony,"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 1
            Prnstr1 = "Sample Town - 600 003."
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 1
            Prnstr1 = "CELL : +91-00000-00003"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 5, 675, 40)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat2)
            i = i + 1
            Prnstr1 = "GSTIN : 00CCCCC0000C0C0"
            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop + 10, 675, 40)
            e.Graphics.DrawString(Prnstr1, FooterFont, Brushes.Black, RectPrint, StringFormat2)

            i = i + 2

            ' Every full-width rule in this routine runs from x = 33 (PrnLeft - 27) to 760, wider
            ' than the text, which starts at 65. Here the rule lands at 7*15+30+10 = 145 because
            ' this letterhead splits its address over two rows.
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
        End If
        ' A code that matches none of the branches above draws no letterhead and goes straight on
        ' to the receipt number and customer block. Row 10 is where the advance-receipt header
        ' starts, y = 10*15+30 = 180.
        i = 6
        i = i + 4

        If PrnBoth = "ADVANCE RECEIPT" Then
            ' The advance-receipt header holds only the bill number and date, in fixed-pitch text
            ' at x = 70. The other layouts draw the right-hand receipt-number block instead.
            Prnstr1 = "BillNo      : " & PrnBillNo
            ' printFont1 is still the 10-point bold fixed-pitch face here. Both labels pad to 12
            ' characters before the colon, so the colons of the two rows line up. The point
            ' overload of DrawString neither wraps nor clips the text.
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 10, i * 15 + PrnTop)
            i = i + 1
            ' The bill date goes on row 11, y = 11*15+30 = 195, one row below the bill number.
            Prnstr1 = "Bill Date   : " & PrnBillDate
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 10, i * 15 + PrnTop)
            i = i + 1
            i = i + 1
            i = 6
        Else
            ' The receipt number and date go on the right edge of the page, at 550 units from
            ' the left, starting on row 6 (row 7 for the taller letterheads).
            i = 2
            i = i + 4
            ' These codes have a taller letterhead, so the receipt number and date move down
            ' one 20-unit row.
            CompanyName1 = (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9")
            If CompanyName1 = True Then
                i = i + 1
            End If
            Prnstr1 = "RECEIPT NO"
            ' The label box is 100 wide, so the colon at x = 650 and the value at 660 form aligned
            ' columns. The receipt number sits at y = 6*20+30 = 150, or 170 for the taller
            ' letterheads.
            RectPrint = New RectangleF(PrnLeft + 490, (i * PrnHeight) + PrnTop, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            Prnstr1 = ":"
            RectPrint = New RectangleF(PrnLeft + 490 + 100, (i * PrnHeight) + PrnTop, 10, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            Prnstr1 = PrnBillNo
            RectPrint = New RectangleF(PrnLeft + 490 + 110, (i * PrnHeight) + PrnTop, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            ' The date goes one 20-unit row lower, at y = 170, or 190 for the taller letterheads,
            ' with its colon and value in the same columns.
            i = i + 1

            Prnstr1 = "DATE"
            RectPrint = New RectangleF(PrnLeft + 490, (i * PrnHeight) + PrnTop, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            Prnstr1 = ":"
            RectPrint = New RectangleF(PrnLeft + 490 + 100, (i * PrnHeight) + PrnTop, 10, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)

            Prnstr1 = PrnBillDate
            RectPrint = New RectangleF(PrnLeft + 490 + 110, (i * PrnHeight) + PrnTop, 100, 20)
            e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)
            i = 6
        End If

        ' The customer block restarts from row 2 and adds 4 before the name. The name therefore
        ' lands on row 6, y = 6*20+30 = 150, level with the receipt number, or on row 7 for the
        ' taller letterheads.
        i = 2
        ' The customer block moves down one row for the same codes, so it stays below their
        ' taller letterhead.
        CompanyName1 = (UCase(Trim(compcode)) = "SRRB8") Or (UCase(Trim(compcode)) = "SRRC7") Or (UCase(Trim(compcode)) = "SRRD4") Or (UCase(Trim(compcode)) = "SRRC9")
        If CompanyName1 = True Then
            i = i + 1
        End If
        ' Customer details come from MainCon, while the advance query uses TranCon.
        RsTemp = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
        Dim PrnName As String = ""
        ' Only the first returned customer row is used. When none comes back, the block is skipped
        ' and the else branch keeps the following rows in step.
        If RsTemp.Read Then
            i = i + 4
            ' An empty salutation prints "Mr/Ms" here, while the pre-printed form leaves the
            ' salutation out entirely.
            Prnstr1 = IIf(Trim(RsTemp("Salutation") & "") = "", "Mr/Ms", Trim(RsTemp("Salutation") & "")) & " : " & RsTemp("Cusname") & ""
            ' The name box is 475 wide from x = 65 and ends at 540, just short of the receipt
            ' column at 550. It is 25 high, so the 10-point bold name fits on one line.
            RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 25)
            e.Graphics.DrawString(Prnstr1, HeaderFontBold, Brushes.Black, RectPrint, StringFormat)
            printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)

            Prnstr1 = Trim(RsTemp("Cof") & "")
            If Trim(Prnstr1) <> "" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
            End If

            Prnstr1 = ""
            Prnstr1 = Trim(RsTemp("DoorNo") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("Add1") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
            Prnstr1 = Prnstr1 & Trim(RsTemp("Add1") & "")
            If Trim(Prnstr1) <> "" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
            End If

            ' As on the pre-printed form, Trim after the comma strips its trailing space, so Add2
            ' and add3 print as "A,B". The same happens to Area and City below.
            Prnstr1 = Trim(RsTemp("Add2") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("add3") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
            Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("add3") & "")
            If Trim(Prnstr1) <> "" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
            End If
            Prnstr1 = ""
            Prnstr1 = Trim(RsTemp("Area") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("City") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
            Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("City") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("Pincode") & "") <> "" Then Prnstr1 = Prnstr1 & "-"
            Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("Pincode") & "")
            If Trim(Prnstr1) <> "" And Trim(Prnstr1) <> "-" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
            End If

            ' This layout puts the phone line on the next free row and before the GST line. The
            ' pre-printed form does the reverse: it prints GST first and moves the phone to a
            ' fixed row.
            Prnstr1 = Trim(RsTemp("Cell") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("Phone") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
            Prnstr1 = Trim(Prnstr1) & Trim(RsTemp("Phone") & "")
            If Trim(Prnstr1) <> "" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, HeaderFont, Brushes.Black, RectPrint, StringFormat)
            End If

            ' The GSTIN and PAN line is built as on the pre-printed form. It is the last row of
            ' the block and is drawn in 10-point bold.
            Prnstr1 = Trim(RsTemp("GstNos") & "")
            If Trim(RsTemp("GstNos") & "") <> "" Then Prnstr1 = "GSTIN : " & Trim(RsTemp("GstNos") & "")
            If Trim(Prnstr1) <> "" And Trim(RsTemp("PanNo") & "") <> "" Then Prnstr1 = Prnstr1 & ", "
            If Not Trim(RsTemp("PanNo") & "") = "" Then Prnstr1 = Prnstr1 & "PAN NO : " & Trim(RsTemp("PanNo") & "")
            If Trim(Prnstr1) <> "" Then
                i = i + 1
                RectPrint = New RectangleF(PrnLeft + 5, i * 20 + PrnTop, 475, 20)
                e.Graphics.DrawString(Prnstr1, HeaderFontBold, Brushes.Black, RectPrint, StringFormat)
            End If
        Else
            ' When no customer is found, the row still advances by 4 so the sections below
            ' keep the same positions.
            i = i + 4
        End If
        ' Str11 has eleven slots, and this routine uses slots 0 to 7. Each table row refills the
        ' slots it needs and joins some of them with single spaces, so a slot that is joined but
        ' not refilled prints whatever the previous row left in it.
        Dim Str11(10) As String
        ' The rule under the customer block never goes above row 12. That puts it at least
        ' (12+3)*15+40 = 265 units down, however short the address is.
        If i < 12 Then
            i = 12
        End If

        ' The rule line goes three rows below the customer block, and the receipt body starts
        ' from there.
        i = i + 1 + 2
        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + (PrnTop + 10), 760, i * 15 + PrnTop + 10)

        ' printFont1 is reassigned many times below. Each fixed-width block sets the size and
        ' style it needs just before drawing, and the code after it relies on that setting, not on
        ' what an earlier block left.
        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
        Dim TaxAmt As Double = 0
        ' This layout uses 20-unit rows, while the receipt layouts below use 15-unit rows.
        If PrnBoth = "ADVANCE RECEIPT" Then
            ' The advance receipt skips two rows after the 15-unit rule and counts in 20-unit rows
            ' from here on. With the shortest customer block the rule is at row 15, so the title
            ' is at row 17, y = 17*20+30 = 370.
            i = i + 2
            Prnstr1 = "ORDER ADVANCE RECEIPT"

            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
            ' The title is drawn at x = 310 in 12-point bold, and the font then goes back to
            ' 9-point bold for the rule and the text below.
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 250, i * 20 + PrnTop)
            printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
            i = i + 2
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 20 + PrnTop, 760, i * 20 + PrnTop)
            i = i + 1

            Prnstr1 = "Received with thanks from " & PrnName
            i = i + 1
            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 20 + PrnTop)

            ' PrnTotal is class-level, so it is cleared before summing. Without this, the receipt
            ' would include a total left over from an earlier job.
            PrnTotal = 0
            ' The loop stops one row before the end of DataColl, so the grid's last row is
            ' never counted. R rows subtract from the advance total and all other rows add to
            ' it.
            For CS = 0 To (DataColl.RowCount - 2)
                If UCase(Trim(DataColl.Item("RecIss", CS).Value & "")) = "R" Then
                    PrnTotal = PrnTotal + (Val(Trim(DataColl.Item("Amounts", CS).Value & "")) * -1)
                Else
                    PrnTotal = PrnTotal + Val(Trim(DataColl.Item("Amounts", CS).Value & ""))
                End If
            Next
            ' The figure has two decimals. For example, a non-R row of 1000 and an R row of 200
            ' give 1000 - 200 = 800, printed as "Rs. 800.00".
            Prnstr1 = "Rs. " & Format(Val(PrnTotal), "0.00")
            i = i + 2
            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 20 + PrnTop)
            If Val(PrnTotal) < 0 Then
                ' NoToWord gets the absolute value, so a negative total prints the same words
                ' as a positive one. The sign shows only in the "Rs." figure above.
                Prnstr1 = SKPer.NoToWord(Val(PrnTotal) * -1)
            Else
                Prnstr1 = SKPer.NoToWord(Val(PrnTotal))
            End If
            i = i + 2

            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            ' The words are wrapped in parentheses and drawn at a point, so a long phrase is
            ' neither wrapped nor clipped.
            e.Graphics.DrawString("(" & Prnstr1 & ")", printFont1, Brushes.Black, PrnLeft + 5, i * 20 + PrnTop)
            Prnstr1 = "Against Order No : " & PrnOrderNo
            i = i + 1
            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 20 + PrnTop)
            i = i + 2
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 20 + PrnTop, 760, i * 20 + PrnTop)
            i = i + 1

            ' Each payment line starts with 4+1+13+1+7+1+14+1 = 42 characters of blanks and
            ' separators. The 32-character detail therefore ends at character 74 and the
            ' 13-character amount at 88.
            For CS1 = 0 To (DataColl.RowCount - 2)
                Str11(0) = LSet("", 4)
                Str11(1) = LSet("", 13)
                Str11(2) = RSet("", 7)
                Str11(3) = RSet("", 14)
                Str11(4) = RSet("", 10)
                Str11(5) = RSet("", 10)
                ' The value read here is replaced before it is used. The loop only runs when
                ' DataColl has at least two rows, so row 0 always exists.
                Prnstr1 = Trim(DataColl.Item(0, 0).Value & "")
                ' Details is left-aligned with LSet here, while the payment lists in the receipt
                ' layouts right-align it with RSet. The CASH and ORDER tests trim first, so they
                ' work with either padding.
                Str11(6) = LSet(Trim(DataColl.Item("Details", CS1).Value & ""), 32)
                If UCase(Trim(DataColl.Item("RecIss", CS1).Value & "")) = "R" Then
                    If UCase(Trim(Str11(6))) = "CASH" Then
                        Str11(6) = LSet("TO PAY", 32)
                        ' R rows are negated before formatting, so a stored 500 prints as -500.00.
                        ' Non-R rows print the stored text as it is, right-aligned, without
                        ' reformatting to two decimals.
                        Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", CS1).Value & ""))) * -1, "0.00"), 13)
                    ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                        Str11(6) = LSet("ORDER ADVANCE", 32)
                        Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", CS1).Value & ""))) * -1, "0.00"), 13)
                    Else
                        Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", CS1).Value & ""))) * -1, "0.00"), 13)
                    End If
                Else
                    If UCase(Trim(Str11(6))) = "CASH" Then
                        Str11(6) = LSet("CASH RECEIVED", 32)
                    ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                        Str11(6) = LSet("ORDER ADVANCE", 32)
                    End If
                    Str11(7) = RSet(Trim(DataColl.Item("Amounts", CS1).Value & ""), 13)
                End If
                Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6) & " " & Str11(7)
                i = i + 1

                printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 20 + PrnTop)
            Next
            i = i + 2
            e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 20 + PrnTop, 760, i * 20 + PrnTop)
            ' Setting HasMorePages to False ends the job after this advance-receipt page.
            e.HasMorePages = False
        Else
            ' Types C, WT and SR get the detailed receipt layout, with one labelled value
            ' column per item. Every other type gets the fixed-width table layout in the Else
            ' branch.
            If Type = "C" Or Type = "WT" Or Type = "SR" Then
                ' SalesP gates the whole sales block. When it is False, the title, item rows,
                ' totals and TotSalesAmount are all skipped, and control goes straight to clearing
                ' the money sums and the purchase part.
                If SalesP = True Then
                    If UCase(Trim(Eq)) <> "EQ" Then
                        i = i + 1
                        ' With the shortest customer block the rule is at row 15, so this title
                        ' lands on row 16, y = 16*15+30 = 270, centred across 675 units.
                        Prnstr1 = "REPAIR SMITH RECEIPT"
                        RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
                        e.Graphics.DrawString(Prnstr1, TitleFont, Brushes.Black, RectPrint, StringFormat2)
                    Else
                        ' An estimate replaces the centred title with the estimate number on the
                        ' left, padded to 20 characters, and the word ESTIMATE in 12-point bold at
                        ' x = 360.
                        i = i + 1
                        Prnstr1 = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        Prnstr1 = "ESTIMATE"
                        printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                    End If
                    ' The font returns to 9-point bold because the estimate branch enlarged it.
                    ' The title branch leaves printFont1 unchanged.
                    printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                    i = i + 2
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)

                    ' The header row follows the rule. Continuing the example above, the rule is
                    ' at row 18 (y = 300), the header at row 19 (y = 315), the second rule at row
                    ' 20, and the first item at row 21 (y = 345).
                    i = i + 1
                    Prnstr1 = "QTY"
                    RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 50, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPathBold, Brushes.Black, RectPrint, StringFormat)

                    Prnstr1 = "DESCRIPTION"
                    RectPrint = New RectangleF(PrnLeft + 5 + 55, i * 15 + PrnTop, 195, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPathBold, Brushes.Black, RectPrint, StringFormat)

                    Prnstr1 = "DETAILS"
                    ' DETAILS is right-aligned in the box from x = 650 to 755. Every figure in
                    ' this layout uses that same box, so labels and values line up at its right
                    ' edge.
                    RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                    e.Graphics.DrawString(Prnstr1, printFontPathBold, Brushes.Black, RectPrint, StringFormat1)
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    ' At the start of each pass H equals StartLine, because both move forward by
                    ' one per grid row.
                    Dim H As Integer = 0
                    ' StartLine is class-level and advances with H on every row, whether or
                    ' not the row is printed. When the page fills up and the sub returns, the
                    ' next PrintPage call starts from the first row not yet handled.
                    For H = StartLine To (DataSalView.RowCount - 2)
                        ' Only R rows take space in this loop. Other rows still advance StartLine
                        ' but draw nothing and use no row.
                        If UCase(Trim(DataSalView.Item("RecIss", H).Value & "")) = "R" Then
                            ' Only R rows whose Sno is 0 get the full block of quantity, name,
                            ' weight and charges. Other R rows print one line, and only when
                            ' the type is C and DiaStone is "D".
                            If Val(Trim(DataSalView.Item("Sno", H).Value & "")) = 0 Then
                                Prnstr1 = Trim(DataSalView.Item(0, StartLine).Value & "")
                                i = i + 1
                                ' Str11(0) is a string, so Val's number is stored as its text
                                ' form: "2.0" becomes "2", and a blank cell becomes "0".
                                Str11(0) = Val(Trim((DataSalView.Item("Pieces", H).Value & "")))
                                Prnstr1 = Str11(0)
                                RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 50, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                                Str11(1) = Trim((DataSalView.Item("ItemName", H).Value & ""))
                                Prnstr1 = Str11(1)
                                RectPrint = New RectangleF(PrnLeft + 5 + 55, i * 15 + PrnTop, 380, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                                Prnstr1 = "Weight"
                                ' Labels in this layout go in a 150-wide box from x = 500, and
                                ' values go in the right-aligned 650-755 box on the same row. The
                                ' item-name box ends at 500, where the labels begin.
                                RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                Str11(6) = Trim((DataSalView.Item("Weight", H).Value & ""))
                                Prnstr1 = Str11(6)
                                RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                Prnstr1 = ""
                                If Not Trim((DataSalView.Item("Remarks", H).Value & "")) = "" Then
                                    Prnstr1 = Trim((DataSalView.Item("Remarks", H).Value & ""))
                                    RectPrint = New RectangleF(PrnLeft + 5 + 55, ((i + 1) * 15) + PrnTop, 380, 60)
                                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                                    ' Remarks are drawn in a 60-unit box, which holds up to
                                    ' four lines. Two extra rows are reserved for them except
                                    ' for type C, where the wastage and rate rows follow
                                    ' straight after.
                                    If Not Type = "C" Then
                                        i = i + 2
                                    End If
                                End If
                                If Type = "C" Then

                                    ' The padded wastage is trimmed before Val, so a blank or
                                    ' "0.000" counts as zero and skips both the wastage row and
                                    ' the combined-weight row.
                                    Str11(4) = RSet(Trim((DataSalView.Item("Wastage", H).Value & "")), 10)
                                    If Not Val(Trim(Str11(4))) = 0 Then
                                        i = i + 1
                                        Prnstr1 = "Wastage"
                                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                        Prnstr1 = Str11(4)
                                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                        i = i + 1
                                        ' The short rule runs from 650 to 760 at the top of the
                                        ' next row, under the wastage figure, and the combined
                                        ' weight is drawn on that same row.
                                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft + 5 + 585, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                                        ' The combined weight is weight plus wastage, for
                                        ' example 10.500 + 0.350 = 10.850, shown in three
                                        ' decimals under a short rule line.
                                        Prnstr1 = Format(Val(Str11(6)) + Val(Str11(4)), "0.000")
                                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    End If
                                    ' The rate row prints for every type C block, even when the
                                    ' rate is zero or blank, and the rate is drawn as stored text.
                                    i = i + 1
                                    Prnstr1 = "Rate"
                                    RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                    Prnstr1 = Trim((DataSalView.Item("Rate", H).Value & ""))
                                    RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    Prnstr1 = ""

                                    ' Only the first non-zero basis is shown, checked in the
                                    ' order per piece, per gram, fixed, then percent. If all
                                    ' four are zero, only "MC " is printed beside the amount.
                                    If Not Val((DataSalView.Item("MakCharge", H).Value & "")) = 0 Then
                                        i = i + 1
                                        Prnstr1 = "MC "
                                        If Not Val((DataSalView.Item("MCPCS", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "PER PCS " & Format(Val((DataSalView.Item("MCPCS", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("MCGM", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "PER GM " & Format(Val((DataSalView.Item("MCGM", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("MCFIX", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "FIX " & Format(Val((DataSalView.Item("MCFIX", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("MCPER", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & Format(Val((DataSalView.Item("MCPER", H).Value & "")), "0.00") & " %"
                                        End If
                                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                        ' The MC amount is the stored MakCharge text as it is,
                                        ' while the basis figure in the label is reformatted to
                                        ' two decimals, as in "MC PER GM 250.00".
                                        Prnstr1 = Trim((DataSalView.Item("MakCharge", H).Value & ""))
                                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    End If
                                    ' HM follows the same rule as MC: the first non-zero of
                                    ' per piece, per gram, fixed or percent names the basis.
                                    If Not Val((DataSalView.Item("Hm", H).Value & "")) = 0 Then
                                        Prnstr1 = ""
                                        i = i + 1
                                        If Not Trim(Prnstr1) = "" Then
                                            Prnstr1 = Prnstr1 & "  "
                                        End If
                                        Prnstr1 = Prnstr1 & "HM "
                                        If Not Val((DataSalView.Item("HMPCS", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "PER PCS "
                                            Prnstr1 = Prnstr1 & Format(Val((DataSalView.Item("HMPCS", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("HMGM", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "PER GM "
                                            Prnstr1 = Prnstr1 & Format(Val((DataSalView.Item("HMGM", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("HMFIX", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & "FIX "
                                            Prnstr1 = Prnstr1 & Format(Val((DataSalView.Item("HMFIX", H).Value & "")), "0.00")
                                        ElseIf Not Val((DataSalView.Item("HMPER", H).Value & "")) = 0 Then
                                            Prnstr1 = Prnstr1 & Format(Val((DataSalView.Item("HMPER", H).Value & "")), "0.00") & " %"
                                        End If
                                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                        Prnstr1 = Trim((DataSalView.Item("Hm", H).Value & ""))
                                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    End If
                                    ' Others has no basis breakdown, so its label is just OTHERS
                                    ' and its value is the stored amount.
                                    If Not Val((DataSalView.Item("OTHERS", H).Value & "")) = 0 Then
                                        i = i + 1
                                        Prnstr1 = ""
                                        If Not Trim(Prnstr1) = "" Then
                                            Prnstr1 = Prnstr1 & "  "
                                        End If
                                        Prnstr1 = Prnstr1 & "OTHERS "
                                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                        Prnstr1 = Trim((DataSalView.Item("Others", H).Value & ""))
                                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    End If
                                    i = i + 1
                                    ' This short rule over the value column sets Amount apart from
                                    ' the charge rows above it, and Amount is drawn on the same
                                    ' row as the rule.
                                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft + 5 + 585, i * 15 + PrnTop, 760, i * 15 + PrnTop)

                                    Prnstr1 = "Amount"
                                    RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                    Prnstr1 = Trim((DataSalView.Item("Amount", H).Value & ""))
                                    RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                    Str11(4) = RSet(Trim((DataSalView.Item("Rate", H).Value & "")), 10)
                                    ' These running sums feed the Total, tax and bill-amount
                                    ' rows below. They are class-level, so they carry over
                                    ' when a page break returns early.
                                    PrnAmount = Val(PrnAmount) + Val(Trim((DataSalView.Item("Amount", H).Value & "")))
                                    PrnTotal = Val(PrnTotal) + Val(Trim((DataSalView.Item("Total", H).Value & "")))
                                    PrnTax = Val(PrnTax) + Val(Trim((DataSalView.Item("Tax", H).Value & "")))
                                End If
                                ' The quantity and weight sums take every R row whose Sno is 0,
                                ' whatever the Type. The money sums above are added only inside
                                ' the type C block.
                                PrnSQty = PrnSQty + Val(Trim((DataSalView.Item("Pieces", H).Value & "")))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim((DataSalView.Item("Weight", H).Value & "")))
                                PrnSLessWt = PrnSLessWt + Val(Trim((DataSalView.Item("LessWeight", H).Value & "")))
                                PrnSNetWt = PrnSNetWt + Val(Trim((DataSalView.Item("NetWeight", H).Value & "")))
                                Prnstr1 = ""
                            Else
                                If Type = "C" Then
                                    ' Only DiaStone "D" sub-rows print, as the item name
                                    ' followed by its amount, in the description column.
                                    If UCase(Trim((DataSalView.Item("DiaStone", H).Value & ""))) = "D" Then
                                        i = i + 1
                                        ' The name and amount are joined with a single space, so
                                        ' item "X" with amount "1500" prints "X 1500".
                                        Str11(1) = Trim((DataSalView.Item("ItemName", H).Value & "")) & " " & Trim((DataSalView.Item("Amount", H).Value & ""))
                                        Prnstr1 = Str11(1)
                                        RectPrint = New RectangleF(PrnLeft + 5 + 55, i * 15 + PrnTop, 380, 20)
                                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                    End If
                                End If
                            End If
                            ' Every R row moves down one more row after its block, which leaves a
                            ' blank line between items. An R sub-row that draws nothing still
                            ' takes this one row.
                            i = i + 1
                        End If
                        StartLine = StartLine + 1
                        ' Item rows use 15-unit rows, so row 52 is 52*15+30 = 810 units from
                        ' the top. Past that point the page is ended and the rest goes to the
                        ' next call.
                        If i > 52 Then
                            e.HasMorePages = True
                            Return
                        End If
                    Next

                    If i > 52 Then
                        e.HasMorePages = True
                        Return
                    End If

                    ' The totals start two rows below the last item. The rule sits 10 units into
                    ' the first row, and the quantity total goes on the second.
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                    i = i + 1

                    ' PrnSQty includes R rows counted on earlier pages of the same job, so the
                    ' figure printed on the last page covers the whole bill.
                    Str11(0) = Val(PrnSQty)
                    Prnstr1 = Str11(0)
                    RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 50, 20)
                    ' The quantity total goes under the QTY column, and the Total row appears
                    ' only when the amount sum is not zero.
                    e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                    If Not Val(PrnAmount) = 0 Then
                        Prnstr1 = "Total"
                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                        Str11(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                        Prnstr1 = Str11(7)
                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                    End If
                    Prnstr1 = ""
                    i = i + 1

                    ' The rule under Total is drawn 10 units into the next row, so the discount or
                    ' tax rows that follow start just below it.
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                    ' The discount row is printed in this section only, so it is not shown
                    ' again further down.
                    If Not Val(PrnDiscount) = 0 Then
                        i = i + 1
                        Prnstr1 = "Discount"
                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                        Str11(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                        Prnstr1 = Str11(7)
                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                    End If
                    ' Estimates leave out the tax, round-off and total rows altogether.
                    If Not UCase(Trim(Eq)) = "EQ" Then
                        ' Both tax rows sit inside this test, and so do the Round Off, Order
                        ' Amount and TOTAL rows. A zero tax sum therefore hides all of them.
                        If Not Val(PrnTax) = 0 Then
                            i = i + 1
                            Str11(6) = "CGST 1.5 %"
                            Prnstr1 = Str11(6)
                            RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                            ' The total tax is split in half across two rows, for example
                            ' PrnTax 300 prints CGST 150.00 and SGST 150.00. The "1.5 %" in
                            ' the labels is fixed text and is not worked out from any rate.
                            Str11(7) = IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00"))
                            Prnstr1 = Str11(7)
                            RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)

                            i = i + 1
                            Str11(6) = "SGST 1.5 %"
                            Prnstr1 = Str11(6)
                            RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                            Str11(7) = IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00"))
                            Prnstr1 = Str11(7)
                            RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)

                            ' Round off keeps its stored sign in the sales section, so 0.40 prints
                            ' as 0.40. The purchase section prints it negated.
                            If Not Val(PrnRndOff) = 0 Then
                                i = i + 1
                                Str11(6) = "Round Off"
                                Prnstr1 = Str11(6)
                                RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                Str11(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                                Prnstr1 = Str11(7)
                                RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                            End If
                            If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                                i = i + 1
                                Str11(6) = "Order Amount"
                                Prnstr1 = Str11(6)
                                RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                ' Order Amount is total plus round off minus discount, for
                                ' example 10000 + 0.40 - 100 = 9900.40. It prints only when a
                                ' discount or round off exists, and otherwise the TOTAL row
                                ' below is used.
                                Str11(7) = IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00"))
                                Prnstr1 = Str11(7)
                                RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                                i = i + 1
                                e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                                ' In this layout the sales order amount is stored in
                                ' TotPurchaseAmount, and the TOTAL branch below leaves that field
                                ' unchanged. The purchase section replaces it when it runs, and
                                ' the Balance row subtracts whichever value was set last.
                                TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                            Else
                                i = i + 1
                                Str11(6) = "TOTAL"
                                Prnstr1 = Str11(6)
                                RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                                ' This branch runs only when discount and round off are both zero,
                                ' so the figure is just PrnTotal, for example 10000 + 0 =
                                ' 10000.00. A zero total prints blank.
                                Str11(7) = IIf((Val(PrnTotal) + Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnDiscount)), "0.00"))
                                Prnstr1 = Str11(7)
                                RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                                e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                            End If
                        End If
                    End If

                    ' TotSalesAmount is total plus round off plus discount, for example 10000
                    ' + 0.40 + 100 = 10100.40. The balance line later reads it as text through
                    ' Val.
                    TotSalesAmount = (Format((Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount)), "0.00"))
                End If
                ' The money sums are cleared here so the purchase section totals only its own
                ' rows. The class-level quantity and weight sums are not cleared in this
                ' routine.
                TaxAmt = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' When only a purchase is printed, its header carries the bill number and
                ' date. When it follows a sales section, it only prints the heading
                ' "EXCHANGE".
                If PURCHASE = True Then
                    If SALES = False Then
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If Not UCase(Trim(Eq)) = "EQ" Then
                            ' The bill number is padded to 20 characters at x = 65, and the title
                            ' is at x = 360 in 12-point bold. The date, right-aligned within 23
                            ' characters, starts at x = 660.
                            Prnstr1 = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "REPAIR SMITH RECEIPT"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                        Else
                            Prnstr1 = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 350, i * 15 + PrnTop)
                        End If
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        Prnstr1 = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 600, i * 15 + PrnTop)

                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    Else
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If Not UCase(Trim(Eq)) = "EQ" Then
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            ' After a sales section only EXCHANGE is printed, at x = 360. The bill
                            ' number and date for the page are the ones in the receipt block at
                            ' the top.
                            Prnstr1 = "EXCHANGE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                        Else
                            Prnstr1 = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 350, i * 15 + PrnTop)
                        End If

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    End If
                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    ' The column widths are Qty 7, Description 24, HSN 4, Gross Wt 14, Less Wt 10,
                    ' Net Wt 10 and Amount 13, joined by single spaces. Amount therefore ends at
                    ' character 7+1+24+1+4+1+14+1+10+1+10+1+13 = 88. Str11(6) is set but is not
                    ' part of this line.
                    Str11(0) = LSet("Qty", 7)
                    Str11(1) = LSet("Description", 24)
                    Str11(2) = RSet("HSN", 4)
                    Str11(6) = RSet("", 10)
                    Str11(3) = RSet("Gross Wt", 14)
                    Str11(4) = RSet("Less Wt", 10)
                    Str11(5) = RSet("Net Wt", 10)
                    Str11(7) = RSet("Amount", 13)
                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)

                    i = i + 1
                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1

                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    PrnTax = 0
                    ' When a sales section was printed above, discount and round off were
                    ' already shown there. Zeroing them keeps them out of the purchase totals
                    ' below.
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If
                    ' The purchase list always scans from the first grid row, whatever row the
                    ' sales section stopped at. Its rows are picked out by RecIss = "R" rather
                    ' than by position.
                    StartLine = 0

                    For h = StartLine To (DataSalView.RowCount - 2)
                        If UCase(Trim(DataSalView.Item("RecIss", h).Value & "")) = "R" Then
                            ' SR rows leave the wastage column blank on their own line.
                            If UCase(Trim(DataSalView.Item("BillType", h).Value & "")) = "SR" Then
                                Str11(4) = RSet("", 10)
                            Else
                                Str11(4) = RSet(Trim((DataSalView.Item("Wastage", h).Value & "")), 10)
                            End If
                            Prnstr1 = Trim(DataSalView.Item(0, StartLine).Value & "")

                            ' LSet pads the number's text form, so 2 becomes "2" followed by six
                            ' spaces and fills the 7-character Qty column.
                            Str11(0) = LSet(Val(Trim((DataSalView.Item("Pieces", h).Value & ""))), 7)
                            ' Metal G and S rows print a fixed description instead of the item
                            ' name. Any other metal value prints ItemName, cut or padded to 24
                            ' characters.
                            If UCase(Trim((DataSalView.Item("Metal", h).Value & ""))) = "G" Then
                                Str11(1) = LSet("WORN OUT GOLD", 24)
                            ElseIf UCase(Trim((DataSalView.Item("Metal", h).Value & ""))) = "S" Then
                                Str11(1) = LSet("WORN OUT SILVER", 24)
                            Else
                                Str11(1) = LSet(Trim((DataSalView.Item("ItemName", h).Value & "")), 24)
                            End If
                            ' Every purchase row carries the same fixed HSN text, whatever its
                            ' metal or item name.
                            Str11(2) = RSet("7106", 4)
                            Str11(6) = RSet("", 10)
                            ' Weight, net weight and amount print as stored text, right-aligned.
                            ' The TOTAL row below formats weights to three decimals and the amount
                            ' to two.
                            Str11(3) = RSet(Trim((DataSalView.Item("Weight", h).Value & "")), 14)
                            Str11(5) = RSet(Trim((DataSalView.Item("NetWeight", h).Value & "")), 10)
                            Str11(7) = RSet(Trim((DataSalView.Item("Amount", h).Value & "")), 13)

                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                            PrnAmount = Val(PrnAmount) + Val(Trim((DataSalView.Item("Amount", h).Value & "")))
                            PrnTotal = Val(PrnTotal) + Val(Trim((DataSalView.Item("Total", h).Value & "")))
                            PrnTax = Val(PrnTax) + Val(Trim((DataSalView.Item("Tax", h).Value & "")))

                            ' These purchase sums are separate from the sales PrnS sums and, like
                            ' them, are only ever added to in this routine.
                            PrnPQty = PrnPQty + Val(Trim((DataSalView.Item("Pieces", h).Value & "")))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim((DataSalView.Item("Weight", h).Value & "")))
                            ' The purchase "Less Wt" total adds up the Wastage column, not
                            ' LessWeight. SR rows show a blank in that column.
                            PrnPLessWt = PrnPLessWt + Val(Trim((DataSalView.Item("Wastage", h).Value & "")))
                            PrnPNetWt = PrnPNetWt + Val(Trim((DataSalView.Item("NetWeight", h).Value & "")))
                            i = i + 1
                            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        End If
                        StartLine = StartLine + 1
                    Next
                    ' The purchase section stops at row 40, not 52, which leaves room for its
                    ' total, tax, discount and payment rows. The check runs only after the
                    ' whole purchase loop has finished drawing.
                    If i > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                    ' Str11(4) is filled before slots 0 to 3, but the slots are joined in column
                    ' order, so the less-weight total lands under Less Wt.
                    Str11(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    Prnstr1 = ""

                    ' The TOTAL row reuses the header widths. A gross total of 25.5 prints as
                    ' 25.500, right-aligned so that it ends at character 7+1+24+1+4+1+14 = 52.
                    Str11(0) = LSet(Val(PrnPQty), 7)
                    Str11(1) = LSet("TOTAL", 24)
                    Str11(2) = RSet("", 4)
                    Str11(6) = RSet("", 10)
                    Str11(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    Str11(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    Str11(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)

                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                    i = i + 1

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1

                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)

                    Str11(0) = LSet("", 4)
                    Str11(1) = LSet("", 24)
                    Str11(2) = RSet("", 7)
                    Str11(3) = RSet("", 14)
                    Str11(4) = RSet("", 10)
                    Str11(5) = RSet("", 10)
                    Str11(6) = LSet("", 10)

                    ' The purchase tax rows and the purchase Total all sit inside this test, so a
                    ' zero purchase tax hides them together.
                    If Not Val(PrnTax) = 0 Then
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(3) = LSet("", 21)
                        Str11(4) = RSet("", 1)
                        Str11(5) = RSet("", 1)
                        Str11(6) = LSet("CGST 1.5 % ", 10)
                        Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)

                        ' This row uses different padding from the Total row so the label
                        ' still starts at character 64. Counting 4+1+24+1+7+1+21+1+1+1+1+1
                        ' gives 64, and the Total row's 4+1+24+1+7+1+14+1+10+1 also gives 64.
                        ' The amount then ends at character 88, the same as the Amount column
                        ' in the header. Str11(2) is not refilled here and must still hold the
                        ' 7-wide blank set before this block.
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(6) & " " & Str11(7)

                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                        i = i + 1
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(3) = LSet("", 21)
                        Str11(4) = RSet("", 1)
                        Str11(5) = RSet("", 1)
                        Str11(6) = LSet("SGST 1.5 % ", 10)
                        Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)

                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(6) & " " & Str11(7)

                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Total", 10)
                        ' This Total is PrnTotal for the purchase rows only, since the money sums
                        ' were cleared before the purchase loop. It prints only when there is tax.
                        Str11(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        ' Str11(5) is left out of this row so that the label starts at
                        ' character 64, in line with the tax rows.
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If
                    ' When a sales section was printed, discount and round off were zeroed just
                    ' before the purchase loop. These rows and the BillAmount line therefore
                    ' appear only for a purchase printed on its own.
                    If Not Val(PrnDiscount) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Discount", 10)
                        Str11(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If
                    If Not Val(PrnRndOff) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Round Off", 10)
                        ' In the purchase section round off is printed with its sign flipped
                        ' and then subtracted in BillAmount. For example, PrnRndOff 0.40
                        ' prints as -0.40.
                        Str11(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format((Val(PrnRndOff) * -1), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If

                    If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("BillAmount", 10)
                        ' The purchase bill amount is total minus round off minus discount,
                        ' for example 5000 - 0.40 - 100 = 4899.60. A result of exactly zero
                        ' prints blank.
                        Str11(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                        ' TotPurchaseAmount here replaces any value the sales totals stored, and
                        ' it is the amount the Balance row subtracts.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            ' The amount in words is built from the value rounded to whole
                            ' rupees, for example 4899.60 becomes 4900. The field is padded to
                            ' 74 characters so the remaining fields start to its right.
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Str11(0) = LSet("", 74)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    Else
                        ' When there is no discount and no round off, the purchase amount is
                        ' just PrnTotal, for example 5000 - 0 - 0 = 5000.00.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Str11(0) = LSet("", 74)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If

                    ' Payment details stop one row before the end of DataColl, so the grid's
                    ' last row is never printed.
                    For SS = 0 To (DataColl.RowCount - 2)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 13)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Prnstr1 = Trim(DataColl.Item(0, 0).Value & "")
                        ' Details is right-aligned in 32 characters after 42 characters of blanks
                        ' and separators. Each label therefore ends at character 74, directly
                        ' before the amount, which ends at 88.
                        Str11(6) = RSet(Trim(DataColl.Item("Details", SS).Value & ""), 32)

                        ' R rows are printed negated, for example a stored 500 prints as
                        ' -500.00. "CASH" and "ORDER" are renamed only after Trim, because
                        ' RSet has already padded the text to 32 characters.
                        If UCase(Trim(DataColl.Item("RecIss", SS).Value & "")) = "R" Then
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("TO PAY", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", SS).Value & ""))) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                                Str11(6) = RSet("ORDER ADVANCE", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", SS).Value & ""))) * -1, "0.00"), 13)
                            Else
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", SS).Value & ""))) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                                Str11(6) = RSet("ORDER ADVANCE", 32)
                            End If
                            Str11(7) = RSet(Trim(DataColl.Item("Amounts", SS).Value & ""), 13)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    Next
                    ' Clearing the flag stops a later page from printing the purchase section
                    ' a second time.
                    PURCHASE = False

                Else
                    ' Only these three codes are eligible for the Approximate Value row.
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                        If Not Val(TotSalesWt) = 0 Then
                            Str11(0) = LSet("", 4)
                            Str11(1) = LSet("", 13)
                            Str11(2) = RSet("", 7)
                            Str11(3) = RSet("", 14)
                            Str11(4) = RSet("", 10)
                            Str11(5) = RSet("", 10)
                            Prnstr1 = ""
                            Str11(6) = RSet("Approximate Value ", 32)
                            ' This row prints only when TotSalesWt is not zero, and the figure
                            ' is right-aligned in the 105-unit value column.
                            Str11(7) = RSet(Format(Val(TotSalesWt), "0.00"), 13)
                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6)
                            i = i + 1

                            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                            Prnstr1 = Trim(Str11(7))
                            RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)

                            Prnstr1 = ""
                        End If
                    End If
                    ' Without a purchase section, the payment label stays in the fixed-width text
                    ' line and the amount is drawn in the right-aligned value box. The purchase
                    ' branch instead puts both in the text line.
                    For SS1 = 0 To (DataColl.RowCount - 2)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 13)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Prnstr1 = Trim(DataColl.Item(0, 0).Value & "")
                        Str11(6) = RSet(Trim(DataColl.Item("Details", SS1).Value & ""), 32)
                        ' Unlike the purchase branch, this list renames only "CASH"; an
                        ' "ORDER" entry prints as stored.
                        If UCase(Trim(DataColl.Item("RecIss", SS1).Value & "")) = "R" Then
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("TO PAY", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", SS1).Value & ""))) * -1, "0.00"), 13)
                            Else
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", SS1).Value & ""))) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Str11(7) = RSet(Trim(DataColl.Item("Amounts", SS1).Value & ""), 13)
                        End If

                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        ' Amounts go into a right-aligned box at 650 units, lining up with the
                        ' item value column instead of the fixed-width text.
                        Prnstr1 = Trim(Str11(7))
                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                        Prnstr1 = ""
                    Next
                End If
                ' This groups Outstanding rows per receipt number, date and rate across every
                ' bill tied to the order. R rows add to Amt and Wt and all other rows subtract
                ' from them. Rows whose de is 'Y' are left out, and a null de counts as not
                ' 'Y'.
                Prnstr1 = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) " & _
                          "Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S " & _
                          "where isnull(de,'')<>'Y'  "
                Prnstr1 = Prnstr1 & " and BillNo in(Select Distinct BillNo from OutStanding " & _
                          "where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(PrnOrderNo), "'", "''") & "') " & _
                          "group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
                RsTemp = SKDATA(Prnstr1, TranCon)
                Dim RecIssAmt As Double = 0
                Dim RecIssWt As Double = 0
                r = 0

                ' Each receipt group prints one row. The signed Amt and Wt come straight from the
                ' query, so a group that mixes receipts and issues shows their net.
                Do While RsTemp.Read
                    r = r + 1
                    ' The page check runs before each advance row, so a long advance list
                    ' carries over to the next page instead of running off this one.
                    If i > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                    ' For type C, each advance row places the label right-aligned from x = 120 to
                    ' 390, the colon at 390 and the date right-aligned from 400 to 500. The
                    ' receipt number starts at 500 and the amount goes in the value box at 650.
                    If Type = "C" Then
                        i = i + 1
                        Prnstr1 = "Advance Date"
                        RectPrint = New RectangleF(PrnLeft + 5 + 55, i * 15 + PrnTop, 270, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                        Prnstr1 = ":"
                        RectPrint = New RectangleF(PrnLeft + 5 + 55 + 270, i * 15 + PrnTop, 10, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                        ' Advance dates print as dd/MMM/yyyy here, while the pre-printed form
                        ' uses dd.MM.yyyy.
                        Prnstr1 = Format(RsTemp("Rdate"), "dd/MMM/yyyy")
                        RectPrint = New RectangleF(PrnLeft + 5 + 55 + 280, i * 15 + PrnTop, 100, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                        Prnstr1 = "Receipt No : " & Trim(RsTemp("RecIssNo") & "")
                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                        ' Amounts here use two decimals, unlike the whole-rupee figures on the
                        ' pre-printed form.
                        Str11(7) = Format(Val(RsTemp("Amt") & ""), "0.00")
                        Prnstr1 = Str11(7)
                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                    Else
                        i = i + 1
                        If Not Val(RsTemp("Wt") & "") = 0 Then
                            ' The line is laid out as amount / rate = weight, but every figure
                            ' comes from the query row and nothing is divided here. For
                            ' example, Amt 50000, Rate 5000 and Wt 10 print as "50000.00 /
                            ' 5000.00 = 10.000 gm".
                            Prnstr1 = "Advance Wt : " & Format(Val(RsTemp("Amt") & ""), "0.00") & " / " & Format(Val(RsTemp("Rate") & ""), "0.00") & " = " & Format(Val(RsTemp("Wt") & ""), "0.000") & _
                                      " gm Date : " & Format(RsTemp("Rdate"), "dd/MMM/yyyy")
                            ' The weight line is right-aligned in a 435-wide box from x = 65 to
                            ' 500, so it ends exactly where the receipt number begins.
                            RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 435, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                        Else
                            Prnstr1 = "Advance Date"
                            RectPrint = New RectangleF(PrnLeft + 5 + 55, i * 15 + PrnTop, 270, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                            Prnstr1 = ":"
                            RectPrint = New RectangleF(PrnLeft + 5 + 55 + 270, i * 15 + PrnTop, 10, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                            Prnstr1 = Format(RsTemp("Rdate"), "dd/MMM/yyyy")
                            RectPrint = New RectangleF(PrnLeft + 5 + 55 + 280, i * 15 + PrnTop, 100, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)

                            Str11(7) = Format(Val(RsTemp("Amt") & ""), "0.00")
                            Prnstr1 = Str11(7)
                            RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                            e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                        End If
                        ' The receipt number is drawn for both the weight and the non-weight
                        ' forms, at x = 500 on the same row.
                        Prnstr1 = "Receipt No : " & Trim(RsTemp("RecIssNo") & "")
                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)
                    End If
                    ' The advance totals add up the signed Amt and Wt from each receipt group,
                    ' so issued amounts reduce the total.
                    RecIssAmt = Val(RecIssAmt) + Val(RsTemp("Amt") & "")
                    RecIssWt = Val(RecIssWt) + Val(RsTemp("wt") & "")
                Loop
                ' The Balance row appears only when the advances found for the order add up to
                ' something non-zero.
                If Type = "C" Then
                    ' RecIssAmt is the signed sum of all groups, so receipts and issues that
                    ' cancel out hide the Balance row. Nothing after this point sets HasMorePages,
                    ' so unless an earlier check returned with it True, the event's default of
                    ' False ends the job after this page.
                    If Not Val(RecIssAmt) = 0 Then
                        i = i + 1
                        Prnstr1 = "Balance"
                        RectPrint = New RectangleF(PrnLeft + 5 + 435, i * 15 + PrnTop, 150, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat)

                        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                            If Not Val(TotSalesWt) = 0 Then
                                ' With a non-zero TotSalesWt, these codes take the balance as
                                ' TotSalesWt minus the advances only and leave out the purchase
                                ' amount, for example 60000 - 50000 = 10000.00. A zero result
                                ' prints Nil.
                                Str11(7) = IIf(Val(TotSalesWt) - Val(RecIssAmt) = 0, "Nil", Format(Val(TotSalesWt) - Val(RecIssAmt), "0.00"))
                            Else
                                Str11(7) = IIf(Val(TotSalesAmount) - (Val(RecIssAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(RecIssAmt) + Val(TotPurchaseAmount)), "0.00"))
                            End If
                        Else
                            ' The balance is sales amount minus advances minus purchase
                            ' amount, for example 10000 - (3000 + 2000) = 5000.00. A result of
                            ' exactly zero prints "Nil".
                            Str11(7) = IIf(Val(TotSalesAmount) - (Val(RecIssAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(RecIssAmt) + Val(TotPurchaseAmount)), "0.00"))
                        End If
                        Prnstr1 = Str11(7)
                        RectPrint = New RectangleF(PrnLeft + 5 + 585, i * 15 + PrnTop, 105, 20)
                        e.Graphics.DrawString(Prnstr1, printFontPath, Brushes.Black, RectPrint, StringFormat1)
                    End If
                Else
                    ' Non-C types skip the Balance row and only leave one blank row.
                    i = i + 1
                End If
            Else
                ' The table layout prints no advance rows and no Balance line; those come only
                ' from the detailed layout above. This branch ends by forcing the last page.
                If SalesP = True Then
                    If UCase(Trim(Eq)) <> "EQ" Then
                        i = i + 1
                        Prnstr1 = "REPAIR SMITH RECEIPT"
                        RectPrint = New RectangleF(PrnLeft + 5, i * 15 + PrnTop, 675, 40)
                        e.Graphics.DrawString(Prnstr1, TitleFont, Brushes.Black, RectPrint, StringFormat2)
                    Else
                        ' The estimate line here is drawn on the current row without first moving
                        ' down. The detailed layout advances one row first.
                        Prnstr1 = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        Prnstr1 = "ESTIMATE"
                        printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                    End If

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                    i = i + 2
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    ' The sales header leaves the HSN heading blank but keeps its 4 characters, so
                    ' Gross Wt still ends at character 52 and the columns match the purchase
                    ' table.
                    Str11(0) = LSet("Qty", 7)
                    Str11(1) = LSet("Description", 24)
                    Str11(2) = RSet("", 4)
                    Str11(6) = RSet("", 10)
                    Str11(3) = RSet("Gross Wt", 14)
                    Str11(4) = RSet("Less Wt", 10)
                    Str11(5) = RSet("Net Wt", 10)
                    Str11(7) = RSet("Amount", 13)

                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                    i = i + 1

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1

                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    Dim H As Integer = 0
                    ' Each item takes one 15-unit row, plus a second one when it has remarks. No
                    ' page check runs until the whole list has been drawn.
                    For H = StartLine To (DataSalView.RowCount - 2)
                        ' This table lists the rows that are not R. The purchase list that
                        ' follows lists the R rows.
                        If Not UCase(Trim(DataSalView.Item("RecIss", H).Value & "")) = "R" Then
                            Prnstr1 = Trim(DataSalView.Item(0, StartLine).Value & "")

                            Str11(0) = LSet(Val(Trim((DataSalView.Item("Pieces", H).Value & ""))), 7)
                            ' The name gets 28 characters and the HSN slot is empty, which
                            ' gives 7+1+28+1+0+1 = 38 characters before the gross weight. The
                            ' header's 7+1+24+1+4+1 is also 38, so the weight columns stay
                            ' aligned even though this table has no HSN column.
                            Str11(1) = LSet(Trim((DataSalView.Item("ItemName", H).Value & "")), 28)
                            Str11(2) = ""
                            Str11(3) = RSet(Trim((DataSalView.Item("Weight", H).Value & "")), 14)
                            Str11(4) = RSet(Trim((DataSalView.Item("LessWeight", H).Value & "")), 10)
                            Str11(5) = RSet(Trim((DataSalView.Item("NetWeight", H).Value & "")), 10)
                            Str11(6) = RSet("", 10)
                            Str11(7) = RSet(Trim((DataSalView.Item("Amount", H).Value & "")), 13)
                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                            ' Every non-R row feeds both the money sums and the sales quantity and
                            ' weight sums, with no Type test here.
                            PrnAmount = Val(PrnAmount) + Val(Trim((DataSalView.Item("Amount", H).Value & "")))
                            PrnTotal = Val(PrnTotal) + Val(Trim((DataSalView.Item("Total", H).Value & "")))
                            PrnTax = Val(PrnTax) + Val(Trim((DataSalView.Item("Tax", H).Value & "")))
                            PrnSQty = PrnSQty + Val(Trim((DataSalView.Item("Pieces", H).Value & "")))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim((DataSalView.Item("Weight", H).Value & "")))
                            PrnSLessWt = PrnSLessWt + Val(Trim((DataSalView.Item("LessWeight", H).Value & "")))
                            PrnSNetWt = PrnSNetWt + Val(Trim((DataSalView.Item("NetWeight", H).Value & "")))

                            i = i + 1
                            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            Prnstr1 = ""
                            If Not Trim((DataSalView.Item("Remarks", H).Value & "")) = "" Then
                                Prnstr1 = Trim((DataSalView.Item("Remarks", H).Value & ""))
                                i = i + 1
                                printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                                ' Eight spaces match the 7-character quantity column plus its
                                ' separator, so remarks start under the description.
                                e.Graphics.DrawString(Space(8) & Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            End If
                            Prnstr1 = ""
                        End If
                        StartLine = StartLine + 1
                    Next

                    ' The sales table uses the same 40-row limit as the purchase list, which
                    ' leaves room below for its totals, tax and payment rows.
                    If i > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                    Prnstr1 = ""
                    Str11(0) = LSet(Val(PrnSQty), 7)

                    Str11(1) = LSet("TOTAL", 24)
                    Str11(2) = RSet("", 4)
                    ' The weights are formatted to three decimals and the amount to two,
                    ' matching the header column widths.
                    Str11(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                    Str11(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                    Str11(5) = RSet("", 10)
                    Str11(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                    If Not UCase(Trim(Eq)) = "EQ" Then
                        ' For non-estimates both branches print the pre-tax amount. For
                        ' estimates, these four codes print the total including tax and every
                        ' other code prints the amount.
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Str11(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        Else
                            Str11(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    Else
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            Str11(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        Else
                            Str11(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    End If

                    ' The Str11 slots are filled out of order above, but the output order is
                    ' qty (7), TOTAL (24), blank HSN (4), gross (14), less (10), net (10) and
                    ' amount (13). That matches the header widths, so every figure lands under
                    ' its heading. If you change an index here, change the matching assignment
                    ' above as well.
                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(6) & " " & Str11(3) & " " & Str11(4) & " " & Str11(7)
                    i = i + 1

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1

                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)

                    Str11(0) = LSet("", 4)
                    Str11(1) = LSet("", 24)
                    Str11(2) = RSet("", 7)
                    Str11(3) = RSet("", 14)
                    Str11(4) = RSet("", 10)
                    Str11(5) = RSet("", 10)
                    Str11(6) = LSet("", 10)
                    ' Discount prints before the tax rows in this layout and sits outside the
                    ' estimate test, so estimates show it too.
                    If Not Val(PrnDiscount) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Discount", 10)
                        Str11(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If
                    If Not UCase(Trim(Eq)) = "EQ" Then
                        ' The round-off and bill-amount rows are nested inside this tax test, so a
                        ' zero tax sum hides them as well.
                        If Not Val(PrnTax) = 0 Then
                            i = i + 1
                            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                            Str11(0) = LSet("", 4)
                            Str11(1) = LSet("", 24)
                            Str11(2) = RSet("", 7)
                            ' LSet and RSet of an empty string give the same 14 spaces, so
                            ' this matches the other filler rows.
                            Str11(3) = LSet("", 14)
                            Str11(4) = RSet("", 10)
                            Str11(5) = RSet("", 10)
                            Str11(6) = LSet("CGST 1.5 % ", 10)
                            Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)
                            ' The label starts at character 64, 4+1+24+1+7+1+14+1+10+1, the
                            ' same column as the purchase tax rows.
                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)

                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            i = i + 1

                            Str11(0) = LSet("", 4)
                            Str11(1) = LSet("", 24)
                            Str11(2) = RSet("", 7)
                            Str11(3) = LSet("", 14)
                            Str11(4) = RSet("", 10)
                            Str11(5) = RSet("", 10)
                            Str11(6) = LSet("SGST 1.5 % ", 10)

                            Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)
                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)

                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                            If Not Val(PrnRndOff) = 0 Then
                                Str11(0) = LSet("", 4)
                                Str11(1) = LSet("", 24)
                                Str11(2) = RSet("", 7)
                                Str11(3) = RSet("", 14)
                                Str11(4) = RSet("", 10)
                                Str11(5) = RSet("", 10)
                                Str11(6) = LSet("Round Off", 10)
                                Str11(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                                Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                                i = i + 1

                                printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            End If

                            If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                                Str11(0) = LSet("", 4)
                                Str11(1) = LSet("", 24)
                                Str11(2) = RSet("", 7)
                                Str11(3) = RSet("", 14)
                                Str11(4) = RSet("", 10)
                                Str11(5) = RSet("", 10)
                                Str11(6) = LSet("BillAmount", 10)
                                ' The sales bill amount adds round off and subtracts discount,
                                ' for example 10000 + 0.40 - 100 = 9900.40. This is the
                                ' opposite sign for round off from the purchase section.
                                Str11(7) = RSet(IIf((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)) = 0, "", Format((Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                                Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                                i = i + 1

                                printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                                i = i + 1
                                e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                                ' As in the detailed layout, the sales bill amount is stored in
                                ' TotPurchaseAmount, and the purchase section below replaces it
                                ' when it runs.
                                TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                            Else
                                Str11(0) = LSet("", 4)
                                Str11(1) = LSet("", 24)
                                Str11(2) = RSet("", 7)
                                Str11(3) = RSet("", 14)
                                Str11(4) = RSet("", 10)
                                Str11(5) = RSet("", 10)
                                Str11(6) = LSet("Total", 10)
                                Str11(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) + Val(PrnDiscount)), "0.00")), 13)
                                Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                                i = i + 1

                                printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            End If
                        End If
                    End If
                    ' The sales amount here is total plus round off plus discount, and it is
                    ' the figure the balance line starts from.
                    TotSalesAmount = (Format((Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount)), "0.00"))
                End If

                ' The money sums are cleared so the purchase section below totals only its own
                ' rows. The quantity and weight sums are left as they are.
                TaxAmt = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' This purchase part follows the one in the detailed layout: the same R-row
                ' selection, the same column widths and the same 40-row check. It differs in the
                ' title it gives a purchase printed on its own.
                If PURCHASE = True Then
                    If SALES = False Then
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If Not UCase(Trim(Eq)) = "EQ" Then
                            Prnstr1 = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            ' This branch titles a standalone purchase "PURCHASE", while the
                            ' detailed layout above titles it "REPAIR SMITH RECEIPT".
                            Prnstr1 = "PURCHASE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                        Else
                            Prnstr1 = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 350, i * 15 + PrnTop)
                        End If
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        Prnstr1 = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 600, i * 15 + PrnTop)

                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    Else
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If Not UCase(Trim(Eq)) = "EQ" Then
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "EXCHANGE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 300, i * 15 + PrnTop)
                        Else
                            Prnstr1 = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                            printFont1 = New Font("Lucida Console", 12, FontStyle.Bold)
                            Prnstr1 = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 350, i * 15 + PrnTop)
                        End If
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Bold)
                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    End If
                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    Str11(0) = LSet("Qty", 7)
                    Str11(1) = LSet("Description", 24)
                    Str11(2) = RSet("HSN", 4)
                    Str11(6) = RSet("", 10)
                    Str11(3) = RSet("Gross Wt", 14)
                    Str11(4) = RSet("Less Wt", 10)
                    Str11(5) = RSet("Net Wt", 10)
                    Str11(7) = RSet("Amount", 13)

                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                    i = i + 1

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop, 760, i * 15 + PrnTop)
                    PrnTax = 0
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If
                    ' The purchase scan restarts from row 0. For a grid with at least one row, it
                    ' leaves StartLine at RowCount - 1 once the loop ends.
                    StartLine = 0
                    For h = StartLine To (DataSalView.RowCount - 2)
                        ' The rows are the same R rows as in the purchase list above, using
                        ' the same SR wastage rule and the same metal descriptions.
                        If UCase(Trim(DataSalView.Item("RecIss", h).Value & "")) = "R" Then
                            If UCase(Trim(DataSalView.Item("BillType", h).Value & "")) = "SR" Then
                                Str11(4) = RSet("", 10)
                            Else
                                Str11(4) = RSet(Trim((DataSalView.Item("Wastage", h).Value & "")), 10)
                            End If
                            Prnstr1 = Trim(DataSalView.Item(0, StartLine).Value & "")

                            Str11(0) = LSet(Val(Trim((DataSalView.Item("Pieces", h).Value & ""))), 7)

                            If UCase(Trim((DataSalView.Item("Metal", h).Value & ""))) = "G" Then
                                Str11(1) = LSet("WORN OUT GOLD", 24)
                            ElseIf UCase(Trim((DataSalView.Item("Metal", h).Value & ""))) = "S" Then
                                Str11(1) = LSet("WORN OUT SILVER", 24)
                            Else
                                Str11(1) = LSet(Trim((DataSalView.Item("ItemName", h).Value & "")), 24)
                            End If
                            Str11(2) = RSet("7106", 4)
                            Str11(6) = RSet("", 10)
                            Str11(3) = RSet(Trim((DataSalView.Item("Weight", h).Value & "")), 14)
                            Str11(5) = RSet(Trim((DataSalView.Item("NetWeight", h).Value & "")), 10)
                            Str11(7) = RSet(Trim((DataSalView.Item("Amount", h).Value & "")), 13)

                            Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                            PrnAmount = Val(PrnAmount) + Val(Trim((DataSalView.Item("Amount", h).Value & "")))
                            PrnTotal = Val(PrnTotal) + Val(Trim((DataSalView.Item("Total", h).Value & "")))
                            PrnTax = Val(PrnTax) + Val(Trim((DataSalView.Item("Tax", h).Value & "")))

                            PrnPQty = PrnPQty + Val(Trim((DataSalView.Item("Pieces", h).Value & "")))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim((DataSalView.Item("Weight", h).Value & "")))
                            PrnPLessWt = PrnPLessWt + Val(Trim((DataSalView.Item("Wastage", h).Value & "")))
                            PrnPNetWt = PrnPNetWt + Val(Trim((DataSalView.Item("NetWeight", h).Value & "")))
                            i = i + 1
                            printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        End If
                        StartLine = StartLine + 1
                    Next
                    ' The purchase limit is 40 rows here too, which leaves room for the totals
                    ' and payment rows.
                    If i > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    i = i + 1
                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                    Str11(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    Prnstr1 = ""

                    Str11(0) = LSet(Val(PrnPQty), 7)

                    Str11(1) = LSet("TOTAL", 24)
                    Str11(2) = RSet("", 4)
                    Str11(6) = RSet("", 10)
                    Str11(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    Str11(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    Str11(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(7)
                    i = i + 1

                    printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    i = i + 1

                    e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)

                    Str11(0) = LSet("", 4)
                    Str11(1) = LSet("", 24)
                    Str11(2) = RSet("", 7)
                    Str11(3) = RSet("", 14)
                    Str11(4) = RSet("", 10)
                    Str11(5) = RSet("", 10)
                    Str11(6) = LSet("", 10)

                    ' The tax rows keep the label at character 64, using the same padding as
                    ' the purchase tax rows above.
                    If Not Val(PrnTax) = 0 Then
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(3) = LSet("", 21)
                        Str11(4) = RSet("", 1)
                        Str11(5) = RSet("", 1)
                        Str11(6) = LSet("CGST 1.5 % ", 10)
                        Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)

                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(6) & " " & Str11(7)

                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                        i = i + 1
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(3) = LSet("", 21)
                        Str11(4) = RSet("", 1)
                        Str11(5) = RSet("", 1)
                        Str11(6) = LSet("SGST 1.5 % ", 10)
                        Str11(7) = RSet(IIf(Val(PrnTax) = 0, "", Format((Val(PrnTax) / 2), "0.00")), 13)

                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(5) & " " & Str11(6) & " " & Str11(7)

                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)

                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Total", 10)
                        Str11(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If
                    If Not Val(PrnDiscount) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Discount", 10)
                        Str11(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If
                    If Not Val(PrnRndOff) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("Round Off", 10)
                        Str11(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format((Val(PrnRndOff) * -1), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    End If

                    If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Str11(6) = LSet("BillAmount", 10)
                        ' As above, the bill amount is total minus round off minus discount,
                        ' and a zero result prints blank.
                        Str11(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format((Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount)), "0.00")), 13)
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                        i = i + 1
                        e.Graphics.DrawLine(Drawing.Pens.Gray, PrnLeft - 27, i * 15 + PrnTop + 10, 760, i * 15 + PrnTop + 10)
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            ' Words are printed for the whole-rupee absolute value, and the
                            ' field is padded to 74 characters.
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Str11(0) = LSet("", 74)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    Else
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 24)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Str11(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Str11(0) = LSet("", 74)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(4) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1
                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If

                    ' Payment rows print negated for R entries, with "CASH" and "ORDER"
                    ' renamed.
                    For S = 0 To (DataColl.RowCount - 2)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 13)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Prnstr1 = Trim(DataColl.Item(0, 0).Value & "")
                        Str11(6) = RSet(Trim(DataColl.Item("Details", S).Value & ""), 32)

                        If UCase(Trim(DataColl.Item("RecIss", S).Value & "")) = "R" Then
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("TO PAY", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", S).Value & ""))) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                                Str11(6) = RSet("ORDER ADVANCE", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", S).Value & ""))) * -1, "0.00"), 13)
                            Else
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", S).Value & ""))) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(Str11(6))) = "ORDER" Then
                                Str11(6) = RSet("ORDER ADVANCE", 32)
                            End If
                            Str11(7) = RSet(Trim(DataColl.Item("Amounts", S).Value & ""), 13)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    Next

                    ' Clearing the flag stops a later page from printing the purchase section
                    ' a second time.
                    PURCHASE = False

                Else
                    ' Without a purchase section, this layout prints each payment entirely as
                    ' fixed-width text, amount included. The detailed layout draws the amount in
                    ' the value box instead.
                    For S = 0 To (DataColl.RowCount - 2)
                        Str11(0) = LSet("", 4)
                        Str11(1) = LSet("", 13)
                        Str11(2) = RSet("", 7)
                        Str11(3) = RSet("", 14)
                        Str11(4) = RSet("", 10)
                        Str11(5) = RSet("", 10)
                        Prnstr1 = Trim(DataColl.Item(0, 0).Value & "")
                        Str11(6) = RSet(Trim(DataColl.Item("Details", S).Value & ""), 32)

                        ' Same as the list above: only "CASH" is renamed here, and R amounts
                        ' print negated.
                        If UCase(Trim(DataColl.Item("RecIss", S).Value & "")) = "R" Then
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("TO PAY", 32)
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", S).Value & ""))) * -1, "0.00"), 13)
                            Else
                                Str11(7) = RSet(Format((Val(Trim(DataColl.Item("Amounts", S).Value & ""))) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Str11(6))) = "CASH" Then
                                Str11(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Str11(7) = RSet(Trim(DataColl.Item("Amounts", S).Value & ""), 13)
                        End If
                        Prnstr1 = Str11(0) & " " & Str11(1) & " " & Str11(2) & " " & Str11(3) & " " & Str11(6) & " " & Str11(7)
                        i = i + 1

                        printFont1 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prnstr1, printFont1, Brushes.Black, PrnLeft + 5, i * 15 + PrnTop)
                    Next
                End If
                ' Forcing the row to 52 and clearing HasMorePages ends the print job after
                ' this page.
                i = 52
                e.HasMorePages = False
            End If
        End If
    End Sub

End Class
