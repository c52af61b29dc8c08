' Draws a repair or order booking slip one page at a time, placing every line by counting rows
' from a top margin and drawing text, rules and a photo on e.Graphics. Five fixed company codes
' get a single page of bare values at set spots. Every other code gets an optional letterhead and
' a customer block read from the Customer table over MainCon, then one of three bodies: an advance
' receipt built from the DataColl payment grid, an order layout, or a repair layout. The order and
' repair layouts are built from the DataSalView item grid, DataColl and the Outstanding table over
' TranCon. Paging depends on form-level state that this method reads and updates but never clears
' at entry: StartLine, PURCHASE, the Prn sums, TotSalesAmount and TotPurchaseAmount. These must be
' set up before the first page and left alone between the calls of one print run.
Imports System.Data.SqlClient

Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one printed page per call. BAdd is a row counter, not a coordinate. In the header and
    ''' customer blocks a row becomes Y = BAdd * 20 + TopMargin; in the item body it becomes Y =
    ''' BAdd * 15 + TopMargin. The same BAdd therefore lands at different heights in the two parts.
    ''' Positions are in the printer's default page unit of 1/100 inch. Progress across pages lives
    ''' in form-level fields (StartLine, PURCHASE and the Prn totals). Setting e.HasMorePages to
    ''' True and leaving asks for another call, which redraws the letterhead and customer block
    ''' before carrying on.
    ''' </summary>
    Private Sub SKPrint1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint1.PrintPage
        Dim pn As New Pen(Color.Black, 1)
        ' st centres text in its rectangle. The letterhead lines and the large ORDER BOOKING and
        ' REPAIR BOOKING titles all use a box 675 wide starting at X = 65, so they centre on X =
        ' 402.5 whatever their length.
        Dim st As New StringFormat
        Dim rec As New RectangleF
        st.Alignment = StringAlignment.Center
        ' LineLimit lays out only lines that fit whole in the rectangle; a line that would be cut
        ' at the bottom is left out.
        st.FormatFlags = StringFormatFlags.LineLimit
        rec = New RectangleF(80, 0, 150, 15)
        ' The fr and fb fonts come in regular and bold pairs of one face. The number in each name
        ' is not the point size: fr8 is 6 point, fr12 is 9 and fr14 is 10. Go by the constructor
        ' when changing a size, and check which name each block uses.
        Dim fr8 As New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim fb8 As New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim fr10 As New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim fb10 As New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim fr12 As New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim fb12 As New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim fr14 As New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim fb14 As New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim fr16 As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim fb16 As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim fr18 As New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim fb18 As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim fr20 As New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim fb20 As New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        ' SIZE is the 16-point bold serif used for the company name and the two booking titles.
        ' Those lines get 40-high boxes to hold it.
        Dim SIZE As New Font("Times New Roman", 16, FontStyle.Bold)
        ' PO9 is a monospaced face and is replaced many times below, switching between 9 and 12
        ' point and between bold and regular. Each DrawString with PO9 uses whichever font was
        ' assigned last, so moving a block can change its type. The fixed-width columns of the
        ' 88-character rows line up only because this face is monospaced.
        Dim PO9 As New Font("Lucida Console", 10, FontStyle.Bold)
        Dim PR9 As New SolidBrush(Color.Black)
        ' Underlined face, used only for the Advance Details heading of four of the single-page
        ' codes.
        Dim NEWROMAN As New Font("BebasNeue-Bold", 10, FontStyle.Underline)
        ' BLine is the one scratch string for every piece of drawn text, and also for the SQL text
        ' of the advance query. Each block sets it before use, so its value after a block means
        ' nothing to the next.
        Dim BLine As String = ""
        Dim CashBill As Boolean = False
        Dim Mrs As New StringFormat
        Dim Mls As New StringFormat
        ' Mrs aligns text to the left edge of its box and Mls to the right. Amounts use Mls in a
        ' box from X = 650 to 755, so figures end 5 units short of the rules' right end at 760.
        Mrs.Alignment = StringAlignment.Near
        Mrs.FormatFlags = StringFormatFlags.LineLimit
        Mls.Alignment = StringAlignment.Far
        Mls.FormatFlags = StringFormatFlags.LineLimit

        ' Every X position derives from LeftMargin 60 except the rule end at 760 and the fixed
        ' signature and photo positions. Full-width rules run from LeftMargin - 27 = 33 to 760.
        Dim LeftMargin As Integer
        ' The single-page layout replaces TopMargin 30 with 25.
        Dim TopMargin As Integer = 30
        LeftMargin = 60
        ' BAdd restarts at 0 on every call, so each page lays out from the top. Only the
        ' form-level fields carry how far earlier pages got.
        Dim BAdd As Integer
        BAdd = 0

        ' Rs first holds the customer row and is later reassigned to the advance query. Every
        ' customer field must therefore be read before that query runs.
        Dim Rs As SqlDataReader
        Dim CustomePCode As String
        Dim BalAmt As String
        ' For these five codes only values are drawn, at fixed spots with no labels and no
        ' letterhead, and the slip always ends on this page. The bill number, for example, sits at
        ' X = 60 + 150 = 210, Y = 9 * 20 + 25 + 7 = 212.
        If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            ' Row 9 on the 20-unit pitch. The extra 7 added to each Y below lowers the three
            ' heading values a little within that row.
            BAdd = 9
            BLine = PrnBillNo
            TopMargin = 25
            rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin + 7, 100, 20)
            e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
            BLine = PrnBillDate
            ' The bill date sits on the same line at X = 60 + 50 + 275 = 385, and the due date,
            ' when present, at X = 60 + 50 + 460 = 570.
            rec = New RectangleF(LeftMargin + 50 + 275, BAdd * 20 + TopMargin + 7, 100, 20)
            e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
            ' & "" turns a null cell into an empty string so Trim does not fail. Val later reads
            ' such text as 0 and stops at the first non-numeric character.
            If Trim(DataSalView.Item("DueDate", 0).Value & "") <> "" Then
                ' Format with dd/MMM/yyyy prints the day, the abbreviated month name and the
                ' four-digit year, separated by slashes.
                BLine = Format(DataSalView.Item("DueDate", 0).Value, "dd/MMM/yyyy")
                rec = New RectangleF(LeftMargin + 50 + 460, BAdd * 20 + TopMargin + 7, 100, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
            End If
            BAdd = 23
            ' Val turns the customer code into a number in the query text, so a blank or
            ' non-numeric code searches for cuscode 0.
            Rs = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            BalAmt = ""
            ' When no customer matches, the whole name and address block is left out. Nothing else
            ' on the page moves, because every row in this layout is fixed.
            If Rs.Read Then
                ' The name sits at fixed row 33 (Y = 33 * 20 + 25 = 685). At most five optional
                ' lines follow it, reaching row 38, so the phone line pinned to row 39 (Y = 805)
                ' never lands on them.
                BAdd = 33
                ' A blank salutation prints the name with no prefix.
                BLine = IIf(Trim(Rs.Item("Salutation") & "") = "", "", Trim(Rs.Item("Salutation") & "") & " : ") & Rs.Item("Cusname") & ""
                ' The name box is 475 wide and 25 high at X = 210. With LineLimit, a name that
                ' wraps to a second line that does not fit whole in 25 units shows only its first
                ' line.
                rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 25)
                e.Graphics.DrawString(BLine, fb14, Brushes.Black, rec, Mrs)
                PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                ' Each optional line below moves BAdd down one 20-unit row only when it is drawn,
                ' so blank fields close up instead of leaving gaps.
                BLine = Trim(Rs.Item("Cof") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = ""
                BLine = Trim(Rs.Item("DoorNo") & "")
                ' Parts are joined with ", " only when both are non-empty, so no stray comma
                ' prints. A line with both parts blank is skipped and takes no row.
                If Trim(BLine) <> "" And Trim(Rs.Item("Add1") & "") <> "" Then BLine = BLine & ", "
                ' BLine is not trimmed before Add1 is appended, so the blank after the comma
                ' survives: door number A and Add1 B print as "A, B".
                BLine = BLine & Trim(Rs.Item("Add1") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = Trim(Rs.Item("Add2") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("add3") & "") <> "" Then BLine = BLine & ", "
                ' Trim(BLine) runs after the separator was added, which drops the blank after the
                ' comma: Add2 A and add3 B print as "A,B".
                BLine = Trim(BLine) & Trim(Rs.Item("add3") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = ""
                BLine = Trim(Rs.Item("Area") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("City") & "") <> "" Then BLine = BLine & ", "
                ' The same trim after the comma applies here, so Area A, City B and Pincode 9
                ' print as "A,B-9". With only the pincode set, the line is just "9".
                BLine = Trim(BLine) & Trim(Rs.Item("City") & "")
                ' The pincode is attached with "-" only after an area or city, giving "Area,
                ' City-Pin"; on its own it prints bare.
                If Trim(BLine) <> "" And Trim(Rs.Item("Pincode") & "") <> "" Then BLine = BLine & "-"
                BLine = Trim(BLine) & Trim(Rs.Item("Pincode") & "")
                If Trim(BLine) <> "" And Trim(BLine) <> "-" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                ' Either number alone prints; both together give "GSTIN : ..., PAN NO : ...".
                BLine = Trim(Rs.Item("GstNos") & "")
                If Trim(Rs.Item("GstNos") & "") <> "" Then BLine = "GSTIN : " & Trim(Rs.Item("GstNos") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("PanNo") & "") <> "" Then BLine = BLine & ", "
                If Trim(Rs.Item("PanNo") & "") <> "" Then BLine = BLine & "PAN NO : " & Trim(Rs.Item("PanNo") & "")

                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fb14, Brushes.Black, rec, Mrs)
                End If
                BLine = Trim(Rs.Item("Cell") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("Phone") & "") <> "" Then BLine = BLine & ", "
                ' Cell and Phone join the same way, so both together print as "cell,phone" with no
                ' blank after the comma.
                BLine = Trim(BLine) & Trim(Rs.Item("Phone") & "")
                If Trim(BLine) <> "" Then
                    ' Pinned to row 39 whatever came before, so the phone always prints at Y =
                    ' 805, even when every address line is blank.
                    BAdd = 39
                    rec = New RectangleF(LeftMargin + 50 + 100, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                End If
            End If
            ' Returns one row per receipt or issue number, date and rate. Receipt amounts and
            ' weights count positive and issues negative. A receipt of 5000 and an issue of 1000
            ' under the same number, date and rate give Amt 4000. The inner select takes every
            ' bill linked to this order, so advances booked against any of them are listed. Rows
            ' flagged de = 'Y' are left out at both levels. Single quotes in OrderNo are doubled
            ' so the literal stays closed.
            BLine = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
            BLine = BLine & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(OrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            ' The advance query runs on TranCon, while the customer lookup above used MainCon.
            Rs = SKDATA(BLine, TranCon)
            Dim TAdvAmt As Double = 0
            Dim TAdvWt As Double = 0
            Dim rLines As Integer = 0
            ' The heading at row 23 gives Y = 23 * 20 + 25 = 485. Entries below use 465 + n * 15 +
            ' TopMargin, so the first (n = 1) sits at 505, just under the heading, and each
            ' further entry is 15 lower.
            BAdd = 23
            BLine = "Advance Details :"
            rec = New RectangleF(LeftMargin + 5 + 60, BAdd * 20 + TopMargin, 475, 25)
            ' SRRE0 takes the single-page layout but is not in this list, so its heading prints
            ' bold instead of underlined.
            If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(BLine, NEWROMAN, Brushes.Black, rec, Mrs)
            Else
                e.Graphics.DrawString(BLine, fb14, Brushes.Black, rec, Mrs)
            End If
            ' From here BAdd counts advance entries, not page rows.
            BAdd = 0
            ' This list has no limit and no page-break test. Each further entry is drawn 15 units
            ' lower than the one before.
            While Rs.Read
                rLines = rLines + 1
                ' Type C shows date, receipt number and amount. Other types add rate and weight,
                ' but only when the summed weight is non-zero.
                If OrderType = "C" Then
                    BAdd = BAdd + 1
                    ' Format "0" shows the signed amount as a whole number, so Amt 4000.75 prints
                    ' 4001 and a net issue prints with a minus.
                    BLine = Format(Rs.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(Rs.Item("RecIssNo") & "") & " - " & Format(Val(Rs.Item("Amt") & ""), "0")
                    rec = New RectangleF(LeftMargin + 5 + 60, 465 + BAdd * 15 + TopMargin, 475 + 125, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                Else
                    BAdd = BAdd + 1
                    If Val(Rs.Item("Wt") & "") <> 0 Then
                        ' Amount prints whole, rate with two decimals and weight with three. Amt
                        ' 60000, Rate 6000 and Wt 10 end the line with "- 60000 / 6000.00 / 10.000
                        ' gm".
                        BLine = Format(Rs.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(Rs.Item("RecIssNo") & "") & " - " & Format(Val(Rs.Item("Amt") & ""), "0") & " / " & Format(Val(Rs.Item("Rate") & ""), "0.00") & " / " & Format(Val(Rs.Item("Wt") & ""), "0.000") & " gm"
                        rec = New RectangleF(LeftMargin + 5 + 60, 465 + BAdd * 15 + TopMargin, 475 + 125, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                    Else
                        BLine = Format(Rs.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(Rs.Item("RecIssNo") & "") & " - " & Format(Val(Rs.Item("Amt") & ""), "0")
                        rec = New RectangleF(LeftMargin + 5 + 60, 465 + BAdd * 15 + TopMargin, 475 + 125, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                    End If
                End If
                TAdvAmt = Val(TAdvAmt) + Val(Rs.Item("Amt") & "")
                TAdvWt = Val(TAdvWt) + Val(Rs.Item("wt") & "")
            End While
            ' These codes always finish on one page.
            e.HasMorePages = False
        Else
            ' There are three letterhead variants, chosen by the trimmed, upper-cased compcode.
            ' Any other code prints no letterhead. The rows below are reset to fixed BAdd values,
            ' so the body starts at the same height with or without a letterhead.
            If UCase(Trim(compcode)) = "SRRA7" Then
                BLine = "RIVERSIDE ORNAMENTS"
                ' Letterhead rows use the 15-unit pitch from the top margin. The name sits in a
                ' 40-high box at Y = 30, and BAdd + 2 puts the next line at Y = 60, clear of the
                ' larger name font.
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, SIZE, Brushes.Black, rec, st)
                BAdd = BAdd + 2
                BLine = "12, EXAMPLE STREET, SAMPLE TOWN - 000 000."
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "PH : 00000 00000, 00000 00001"
                ' The +5 on the phone line and +10 on the GSTIN line add space below each line
                ' without spending another row.
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 5, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "GSTIN : 00XXXXX0000X0Z0"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 10, 675, 40)
                e.Graphics.DrawString(BLine, fr18, Brushes.Black, rec, st)
                BAdd = BAdd + 2
                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
            ElseIf UCase(Trim(compcode)) = "SRRB8" Then
                ' This variant has two address lines instead of one, so its phone and GSTIN lines
                ' sit one row lower than in the first variant.
                BLine = "LOTUS BULLION HOUSE"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, SIZE, Brushes.Black, rec, st)
                BAdd = BAdd + 2
                BLine = "Regd. Office : 1, Example Street, Sample City - 000 001."
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "Showroom : 2, Sample Lane, Sample City - 000 002."
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "CELL : 00000 00000"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 5, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "GSTIN : 00XXXXX0000X0Z1"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 10, 675, 40)
                e.Graphics.DrawString(BLine, fr18, Brushes.Black, rec, st)
                BAdd = BAdd + 2
                ' This letterhead has the most lines, so its rule lands at BAdd 8 (Y = 160),
                ' against 145 for the next branch and 130 for the first.
                BAdd = BAdd + 1
                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
            ElseIf UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                ' This variant also splits the address over two lines. It matches the previous
                ' one, except that it adds no extra row before its rule.
                BLine = "Sample Merchants"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, SIZE, Brushes.Black, rec, st)
                BAdd = BAdd + 2
                BLine = "3, Example Avenue,"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "Sample City - 000 003."
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "CELL : +00-00000-00000"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 5, 675, 40)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, st)
                BAdd = BAdd + 1
                BLine = "GSTIN : 00XXXXX0000X0Z2"
                rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin + 10, 675, 40)
                e.Graphics.DrawString(BLine, fr18, Brushes.Black, rec, st)
                BAdd = BAdd + 2

                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
            End If

            ' The advance receipt header uses the 15-unit pitch: BAdd 10 gives Y = 180.
            BAdd = 6
            BAdd = BAdd + 4

            ' StrPrintType is compared as it stands, with no Trim or UCase. Only exactly matching
            ' text selects the receipt header here and the receipt body further down.
            If StrPrintType = "ADVANCE RECEIPT" Then
                BLine = "BillNo      : " & PrnBillNo
                ' The text is drawn from a point rather than into a box, so the monospaced text
                ' starts at X = 70, Y = 180 and is never wrapped. The bill date follows one row
                ' lower, at Y = 195.
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 10, BAdd * 15 + TopMargin)
                BAdd = BAdd + 1
                BLine = "Bill Date   : " & PrnBillDate
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 10, BAdd * 15 + TopMargin)

                BAdd = BAdd + 1
                BAdd = BAdd + 1
                BAdd = 6
            Else
                ' The REPAIR NO block sits in the right column at X = 550, with the label box 100
                ' wide, the colon at 650 and the value at 660.
                BAdd = 2
                BAdd = BAdd + 4
                ' These four codes start the REPAIR NO block one row lower, Y = 7 * 20 + 30 = 170
                ' instead of 150.
                If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then BAdd = BAdd + 1
                BLine = "REPAIR NO"
                ' The label, colon and value go in boxes at X = 550, 650 and 660. Rows step by 20
                ' units, so REPAIR DATE sits at Y = 170 or 190 and the due date one row below
                ' that.
                rec = New RectangleF(LeftMargin + 490, BAdd * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                BLine = ":"
                rec = New RectangleF(LeftMargin + 490 + 100, BAdd * 20 + TopMargin, 10, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                BLine = PrnBillNo
                rec = New RectangleF(LeftMargin + 490 + 110, BAdd * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)


                BAdd = BAdd + 1
                BLine = "REPAIR DATE"
                rec = New RectangleF(LeftMargin + 490, BAdd * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                BLine = ":"
                rec = New RectangleF(LeftMargin + 490 + 100, BAdd * 20 + TopMargin, 10, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                BLine = PrnBillDate
                rec = New RectangleF(LeftMargin + 490 + 110, BAdd * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                ' The due-date row is added only when the grid's first row holds a due date.
                ' Otherwise nothing takes its place.
                If Trim(DataSalView.Item("DueDate", 0).Value & "") <> "" Then
                    BAdd = BAdd + 1
                    BLine = "DUE DATE"
                    rec = New RectangleF(LeftMargin + 490, BAdd * 20 + TopMargin, 100, 20)
                    e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                    BLine = ":"
                    rec = New RectangleF(LeftMargin + 490 + 100, BAdd * 20 + TopMargin, 10, 20)
                    e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                    BLine = Format(DataSalView.Item("DueDate", 0).Value, "dd/MMM/yyyy")
                    rec = New RectangleF(LeftMargin + 490 + 110, BAdd * 20 + TopMargin, 100, 20)
                    e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                End If
                BAdd = 6
            End If

            ' The customer block on the left starts on the same row as the REPAIR NO block, row 6
            ' or 7 (Y = 150 or 170), so the two read side by side.
            BAdd = 2
            If UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Then BAdd = BAdd + 1
            Rs = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), MainCon)
            CustomePCode = ""
            If Rs.Read Then
                BAdd = BAdd + 4
                ' Unlike the single-page layout, a blank salutation prints as "Mr/Ms".
                BLine = IIf(Trim(Rs.Item("Salutation") & "") = "", "Mr/Ms", Trim(Rs.Item("Salutation") & "")) & " : " & Rs.Item("Cusname") & ""
                ' The left block starts at X = 65, and each box is 475 wide, ending at X = 540,
                ' just short of the REPAIR NO column at 550.
                rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 25)
                e.Graphics.DrawString(BLine, fb14, Brushes.Black, rec, Mrs)
                PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                BLine = Trim(Rs.Item("Cof") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = ""
                ' Joining matches the single-page block: DoorNo and Add1 keep the blank after the
                ' comma, while the Add2, Area and Cell lines lose it to Trim.
                BLine = Trim(Rs.Item("DoorNo") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("Add1") & "") <> "" Then BLine = BLine & ", "
                BLine = BLine & Trim(Rs.Item("Add1") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = Trim(Rs.Item("Add2") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("add3") & "") <> "" Then BLine = BLine & ", "
                BLine = Trim(BLine) & Trim(Rs.Item("add3") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                BLine = ""
                BLine = Trim(Rs.Item("Area") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("City") & "") <> "" Then BLine = BLine & ", "
                BLine = Trim(BLine) & Trim(Rs.Item("City") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("Pincode") & "") <> "" Then BLine = BLine & "-"
                BLine = Trim(BLine) & Trim(Rs.Item("Pincode") & "")
                If Trim(BLine) <> "" And Trim(BLine) <> "-" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                End If
                ' Unlike the single-page block, the phone line is not pinned to a row. It follows
                ' the address and comes before the GSTIN line, one row per drawn line.
                BLine = Trim(Rs.Item("Cell") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("Phone") & "") <> "" Then BLine = BLine & ", "
                BLine = Trim(BLine) & Trim(Rs.Item("Phone") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fr14, Brushes.Black, rec, Mrs)
                End If
                BLine = Trim(Rs.Item("GstNos") & "")
                If Trim(Rs.Item("GstNos") & "") <> "" Then BLine = "GSTIN : " & Trim(Rs.Item("GstNos") & "")
                If Trim(BLine) <> "" And Trim(Rs.Item("PanNo") & "") <> "" Then BLine = BLine & ", "
                If Trim(Rs.Item("PanNo") & "") <> "" Then BLine = BLine & "PAN NO : " & Trim(Rs.Item("PanNo") & "")
                If Trim(BLine) <> "" Then
                    BAdd = BAdd + 1
                    rec = New RectangleF(LeftMargin + 5, BAdd * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(BLine, fb14, Brushes.Black, rec, Mrs)
                End If
            Else
                ' With no customer row the block still takes the name's four rows, so what follows
                ' starts where it would for a customer with only a name.
                BAdd = BAdd + 4
            End If

            ' BLine1 holds fixed-width column pieces, indexes 0 to 10. Each section reuses the
            ' slots with its own widths, so a row must set every slot it joins, or it prints
            ' whatever the previous row left there.
            Dim BLine1(10) As String
            ' Rows so far were 20 units apart; the body below is 15 apart. The floor of 12 keeps
            ' the body at the same height for short customer blocks: with the three added rows the
            ' rule sits at 15 * 15 + 40 = 265.
            If BAdd < 12 Then BAdd = 12
            BAdd = BAdd + 2
            BAdd = BAdd + 1
            ' Full-width rule separating the header and customer block from the body. Every later
            ' section starts counting from this BAdd.
            e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + (TopMargin + 10), 760, BAdd * 15 + TopMargin + 10)
            PO9 = New Font("Lucida Console", 9, FontStyle.Bold)

            'Advance
            Dim PrnTot As Double = 0
            ' The advance receipt uses the 20-unit pitch throughout and returns at its end. None
            ' of the item, purchase, advance or photo sections are printed for it.
            If StrPrintType = "ADVANCE RECEIPT" Then
                ' The receipt switches back to the 20-unit pitch but keeps the BAdd reached on the
                ' 15-unit pitch. With BAdd 15 the title lands at row 17, Y = 17 * 20 + 30 = 370,
                ' below the rule at 265.
                BAdd = BAdd + 2
                BLine = "ORDER ADVANCE RECEIPT"
                PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                ' The 12-point title starts at X = 310. PO9 goes back to 9 point straight after,
                ' so later lines do not inherit the larger size.
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 250, BAdd * 20 + TopMargin)
                PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                BAdd = BAdd + 2
                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 20 + TopMargin, 760, BAdd * 20 + TopMargin)
                BAdd = BAdd + 1
                BLine = "Received with thanks from " & CustomePCode
                BAdd = BAdd + 1
                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 20 + TopMargin)

                ' Receipt rows (R) are subtracted and all others added, so a single receipt of
                ' 2000 gives -2000. The figure keeps its sign, while the words below are built
                ' from the magnitude.
                PrnTotal = 0
                ' DataColl is the payment grid. Its RecIss, Amounts and Details columns drive both
                ' this total and the payment lines listed further down.
                With DataColl
                    ' Stops one short of the grid's last row, like every grid loop in this method.
                    ' A grid holding only that row prints no lines.
                    For I As Integer = 0 To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                            PrnTotal = PrnTotal + (Val(Trim(.Item("Amounts", I).Value & "")) * -1)
                        Else
                            PrnTotal = PrnTotal + Val(Trim(.Item("Amounts", I).Value & ""))
                        End If
                    Next
                End With
                ' With the single receipt of 2000 from the example above, this line prints "Rs.
                ' -2000.00".
                BLine = "Rs. " & Format(Val(PrnTotal), "0.00")
                BAdd = BAdd + 2
                PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 20 + TopMargin)

                ' NoToWord always receives a non-negative amount, so the words never carry a
                ' minus.
                If Val(PrnTotal) < 0 Then
                    BLine = SKPer.NoToWord(Val(PrnTotal) * -1)
                Else
                    BLine = SKPer.NoToWord(Val(PrnTotal))
                End If

                BAdd = BAdd + 2
                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                ' The amount in words goes in parentheses, two rows under the figure, in the
                ' 9-point regular face.
                e.Graphics.DrawString("(" & BLine & ")", PO9, Brushes.Black, LeftMargin + 5, BAdd * 20 + TopMargin)

                ' OrderNo is printed as it stands. The same form-level value selects the advances
                ' in the Outstanding queries.
                BLine = "Against Order No : " & OrderNo
                BAdd = BAdd + 1
                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 20 + TopMargin)

                BAdd = BAdd + 2
                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 20 + TopMargin, 760, BAdd * 20 + TopMargin)
                BAdd = BAdd + 1

                ' Second pass over the payment grid: one line per row, each 20 units below the
                ' last, all at X = 65.
                With DataColl
                    For I As Integer = 0 To .RowCount - 2
                        ' Fixed widths line the columns up in the monospaced font: 4 + 13 + 7 + 14
                        ' + 32 + 13 characters plus five spaces make 88. Every text row in this
                        ' method has that width. LSet and RSet pad or cut to the given length.
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 13)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine = Trim(.Item(0, 0).Value & "")
                        ' LSet pads Details to 32 characters and cuts anything longer. The
                        ' renaming tests below trim the padded text before comparing.
                        BLine1(6) = LSet(Trim(.Item("Details", I).Value & ""), 32)
                        If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                            ' On a receipt row, Details "CASH" prints as "TO PAY" and "ORDER" as
                            ' "ORDER ADVANCE". The amount is negated and shown with two decimals.
                            ' Issue rows keep the cell text as it is, without reformatting.
                            If UCase(Trim(BLine1(6))) = "CASH" Then
                                BLine1(6) = LSet("TO PAY", 32)
                                BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                BLine1(6) = LSet("ORDER ADVANCE", 32)
                                BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                            Else
                                BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(BLine1(6))) = "CASH" Then
                                BLine1(6) = LSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                BLine1(6) = LSet("ORDER ADVANCE", 32)
                            End If
                            ' An issue amount is the raw cell text right-aligned in 13 characters,
                            ' so its decimals depend on what the grid holds. Receipt amounts
                            ' always show two decimals.
                            BLine1(7) = RSet(Trim(.Item("Amounts", I).Value & ""), 13)

                        End If
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 20 + TopMargin)
                    Next
                End With

                BAdd = BAdd + 2
                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 20 + TopMargin, 760, BAdd * 20 + TopMargin)
                ' The page and the print run end here. Nothing after the receipt body runs for
                ' this print type.
                e.HasMorePages = False
                Exit Sub
            End If


            ' Order types C, WT and SR use this order layout; every other type uses the repair
            ' layout further down.
            If (OrderType = "C" Or OrderType = "WT" Or OrderType = "SR") Then
                ' SalesP gates the whole item section, with its totals and TotSalesAmount. When it
                ' is false, the page goes straight to the purchase or payment lines, and
                ' TotSalesAmount keeps whatever it held before.
                If SalesP Then
                    ' TxtPrintFormat "EQ" prints an estimate: the ESTIMATE title with the number,
                    ' and no tax, round-off or total lines below.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        BAdd = BAdd + 1
                        BLine = "ORDER BOOKING"

                        ' The title is centred in the 675-wide box one row below the rule. At the
                        ' lowest possible BAdd of 16 it lands at Y = 16 * 15 + 30 = 270.
                        rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                        e.Graphics.DrawString(BLine, SIZE, Brushes.Black, rec, st)
                    Else
                        BAdd = BAdd + 1
                        ' The estimate number is padded to 20 characters at X = 65. The ESTIMATE
                        ' title goes on the same row at X = 360 in 12 point.
                        BLine = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BLine = "ESTIMATE"
                        PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                    End If

                    PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                    BAdd = BAdd + 2
                    ' The rule sits two rows below the title row, and the column heading one row
                    ' below the rule.
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                    BAdd = BAdd + 1

                    BLine = "QTY"
                    ' Column plan for the order body: quantity at X = 65, description from X =
                    ' 120, charge labels from X = 500, and amounts right-aligned to X = 755 in the
                    ' box that starts at 650.
                    rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 50, 20)
                    e.Graphics.DrawString(BLine, fb12, Brushes.Black, rec, Mrs)
                    BLine = "DESCRIPTION"
                    rec = New RectangleF(LeftMargin + 5 + 55, BAdd * 15 + TopMargin, 195, 20)
                    e.Graphics.DrawString(BLine, fb12, Brushes.Black, rec, Mrs)
                    BLine = "DETAILS"
                    rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                    e.Graphics.DrawString(BLine, fb12, Brushes.Black, rec, Mls)
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)

                    Dim BillLine As Integer = 0
                    With DataSalView
                        ' StartLine is form-level and advances with I, so after a page break the
                        ' next call resumes at the first unprinted row. The For bounds are fixed
                        ' on entry. Rows run only to RowCount - 2, so the grid's last row is never
                        ' read.
                        For I As Integer = StartLine To .RowCount - 2
                            ' Receipt rows are skipped here without moving BAdd. They are listed
                            ' in the purchase table further down.
                            If UCase(Trim(.Item("RecIss", I).Value & "")) <> "R" Then
                                ' Sno 0 marks the main line of an item; other rows are attachments
                                ' to it. For type C only diamond rows ("D") are shown, as name and
                                ' amount. Every other attachment just leaves a blank row.
                                If Val(Trim(.Item("Sno", I).Value & "")) = 0 Then
                                    'Order Form

                                    BLine = Trim(.Item(0, StartLine).Value & "")
                                    BAdd = BAdd + 1
                                    ' Pieces goes through Val, so a blank cell prints 0 and "2
                                    ' pcs" prints 2.
                                    BLine1(0) = Val(Trim(.Item("Pieces", I).Value & ""))
                                    BLine = BLine1(0)
                                    rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 50, 20)
                                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                    BLine1(1) = Trim(.Item("ItemName", I).Value & "")
                                    BLine = BLine1(1)
                                    ' The item-name box runs from X = 120 to 500. A long name
                                    ' wraps inside it, and LineLimit drops any line that does not
                                    ' fit whole in the 20-unit height.
                                    rec = New RectangleF(LeftMargin + 5 + 55, BAdd * 15 + TopMargin, 380, 20)
                                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)

                                    BLine = "Weight"
                                    rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                    ' The weight is kept as cell text. The wastage sum below reads
                                    ' it back through Val.
                                    BLine1(6) = Trim(.Item("Weight", I).Value & "")
                                    BLine = BLine1(6)
                                    rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                    BLine = ""
                                    If Trim(.Item("Remarks", I).Value & "") <> "" Then
                                        BLine = Trim(.Item("Remarks", I).Value & "")
                                        ' Remarks go into a 60-high box starting one row down,
                                        ' which holds up to four 15-unit rows of wrapped text.
                                        ' With LineLimit, text that does not fit whole is dropped.
                                        ' Type C reserves no rows for them because its charge
                                        ' lines sit to the right: the box spans X = 120 to 500,
                                        ' and the charge labels start at 500.
                                        rec = New RectangleF(LeftMargin + 5 + 55, (BAdd + 1) * 15 + TopMargin, 380, 60)
                                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                        ' Other types move BAdd two rows here and one more after
                                        ' the row, so the next item line lands four rows below
                                        ' this one.
                                        If OrderType <> "C" Then BAdd = BAdd + 2
                                    End If

                                    If OrderType = "C" Then

                                        ' RSet pads the wastage to 10 characters. Val reads it
                                        ' back after Trim, so a blank or zero wastage skips the
                                        ' whole block.
                                        BLine1(4) = RSet(Trim(.Item("Wastage", I).Value & ""), 10)

                                        ' Wastage is added to the weight and the sum shown under a
                                        ' short rule, e.g. weight 10.500 and wastage 0.750 print
                                        ' 11.250.
                                        If Val(Trim(BLine1(4))) <> 0 Then
                                            BAdd = BAdd + 1
                                            BLine = "Wastage"
                                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                            BLine = BLine1(4)
                                            rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                            BAdd = BAdd + 1
                                            ' This rule spans only the amount column, X = 650 to
                                            ' 760.
                                            e.Graphics.DrawLine(Pens.Gray, LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                                            BLine = Format(Val(BLine1(6)) + Val(BLine1(4)), "0.000")
                                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)


                                        End If

                                        ' For type C each main item gets a Rate line, then
                                        ' optional MC, HM and OTHERS lines, then a short rule and
                                        ' the Amount line, each one row lower than the last.
                                        BAdd = BAdd + 1
                                        BLine = "Rate"
                                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                        BLine = Trim(.Item("Rate", I).Value & "")
                                        rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)

                                        BLine = ""
                                        ' The first non-zero basis wins, in the order per piece,
                                        ' per gram, fixed, percent. The figure on the right is the
                                        ' MakCharge cell itself, e.g. "MC PER GM 450.00" beside
                                        ' the charge for the item.
                                        If Val(.Item("MakCharge", I).Value & "") <> 0 Then
                                            BAdd = BAdd + 1
                                            BLine = "MC "
                                            If Val(.Item("MCPCS", I).Value & "") <> 0 Then
                                                BLine = BLine & "PER PCS " & Format(Val(.Item("MCPCS", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("MCGM", I).Value & "") <> 0 Then
                                                BLine = BLine & "PER GM " & Format(Val(.Item("MCGM", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("MCFIX", I).Value & "") <> 0 Then
                                                BLine = BLine & "FIX " & Format(Val(.Item("MCFIX", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("MCPER", I).Value & "") <> 0 Then
                                                BLine = BLine & Format(Val(.Item("MCPER", I).Value & ""), "0.00") & " %"
                                            End If
                                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                            BLine = Trim(.Item("MakCharge", I).Value & "")
                                            rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                        End If
                                        ' The Hm charge uses the same order of bases: per piece,
                                        ' per gram, fixed, then percent.
                                        If Val(.Item("Hm", I).Value & "") <> 0 Then
                                            BLine = ""
                                            BAdd = BAdd + 1
                                            If Trim(BLine) <> "" Then BLine = BLine & "  "
                                            BLine = BLine & "HM "
                                            If Val(.Item("HMPCS", I).Value & "") <> 0 Then
                                                BLine = BLine & "PER PCS "
                                                BLine = BLine & Format(Val(.Item("HMPCS", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("HMGM", I).Value & "") <> 0 Then
                                                BLine = BLine & "PER GM "
                                                BLine = BLine & Format(Val(.Item("HMGM", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("HMFIX", I).Value & "") <> 0 Then
                                                BLine = BLine & "FIX "
                                                BLine = BLine & Format(Val(.Item("HMFIX", I).Value & ""), "0.00")
                                            ElseIf Val(.Item("HMPER", I).Value & "") <> 0 Then
                                                BLine = BLine & Format(Val(.Item("HMPER", I).Value & ""), "0.00") & " %"
                                            End If
                                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                            BLine = Trim(.Item("Hm", I).Value & "")
                                            rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                        End If
                                        ' OTHERS prints a bare label beside the cell text. Unlike
                                        ' MC and HM, it has no basis breakdown.
                                        If Val(.Item("OTHERS", I).Value & "") <> 0 Then
                                            BAdd = BAdd + 1
                                            BLine = ""
                                            If Trim(BLine) <> "" Then BLine = BLine & "  "
                                            BLine = BLine & "OTHERS "
                                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                            BLine = Trim(.Item("Others", I).Value & "")
                                            rec = New RectangleF(LeftMargin + 5 + 585, BAdd * 15 + TopMargin, 105, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                        End If

                                        BAdd = BAdd + 1
                                        ' The short rule and the Amount value share one row, so
                                        ' the rule runs along the top edge of the amount.
                                        e.Graphics.DrawLine(Pens.Gray, LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                                        BLine = "Amount"
                                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                        ' Amount prints as the cell text as it stands, while the
                                        ' running PrnAmount reads the same cell through Val.
                                        BLine = Trim(.Item("Amount", I).Value & "")
                                        rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                        BLine1(4) = RSet(Trim(.Item("Rate", I).Value & ""), 10)

                                        ' These sums are form-level and nothing here clears them
                                        ' before the loop, so they must be zero before the first
                                        ' page. They carry over to later pages, and each row is
                                        ' added once because StartLine moves past it. Amount,
                                        ' Total and Tax are summed only for order type C; quantity
                                        ' and weights are summed for every Sno 0 row.
                                        PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                                        PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                                        PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))
                                    End If
                                    ' Of these four sums, the order totals below print only
                                    ' PrnSQty. The repair layout adds to the same four fields.
                                    PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", I).Value & ""))
                                    PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                                    PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", I).Value & ""))
                                    PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                                    BLine = ""
                                Else
                                    ' Attachment rows print only for type C diamond rows. For WT
                                    ' and SR an attachment adds a blank row and nothing else.
                                    If OrderType = "C" Then
                                        If UCase(Trim(.Item("DiaStone", I).Value & "")) = "D" Then
                                            BAdd = BAdd + 1
                                            ' Name and amount are joined by a single space in the
                                            ' description column, so a row named D1 with amount
                                            ' 1200 prints "D1 1200".
                                            BLine1(1) = Trim(.Item("ItemName", I).Value & "") & " " & Trim(.Item("Amount", I).Value & "")
                                            BLine = BLine1(1)
                                            rec = New RectangleF(LeftMargin + 5 + 55, BAdd * 15 + TopMargin, 380, 20)
                                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                        End If
                                    End If
                                End If
                                ' Every non-receipt row advances one row, even one that drew
                                ' nothing, leaving a blank line.
                                BAdd = BAdd + 1
                            End If

                            ' StartLine counts every grid row, receipts included, so it always
                            ' holds the grid index of the next row to consider.
                            StartLine = StartLine + 1

                            ' Row 52 is Y = 52 * 15 + 30 = 810. The test runs after StartLine has
                            ' advanced, so the row just drawn is not drawn again. If it was the
                            ' last row, the next page draws the header, runs this loop zero times
                            ' and then prints the totals.
                            If BAdd > 52 Then
                                e.HasMorePages = True
                                Exit Sub
                            End If

                        Next
                    End With
                    If BAdd > 52 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ' Totals block: a full-width rule, then the quantity sum under QTY and, when
                    ' non-zero, PrnAmount against the Total label.
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    BAdd = BAdd + 1
                    ' PrnSQty covers every main row printed so far in this run, on every page,
                    ' because the sum is form-level.
                    BLine1(0) = Val(PrnSQty)
                    BLine = BLine1(0)
                    rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 50, 20)
                    e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)

                    ' A zero PrnAmount prints no Total line, only the quantity.
                    If Val(PrnAmount) <> 0 Then
                        BLine = "Total"
                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                        BLine1(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                        BLine = BLine1(7)
                        rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                    End If
                    BLine = ""
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    ' PrnDiscount and PrnRndOff come in as form-level values. Here they are only
                    ' read; the purchase section clears them when SALES is set.
                    If Val(PrnDiscount) <> 0 Then
                        BAdd = BAdd + 1
                        BLine = "Discount"
                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                        BLine1(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                        BLine = BLine1(7)
                        rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)

                    End If
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        If Val(PrnTax) <> 0 Then
                            BAdd = BAdd + 1
                            ' PrnTax is split evenly between the two lines; the rate labels are
                            ' fixed text and do not come from the data. PrnTax 301.00 prints
                            ' 150.50 twice.
                            BLine1(6) = "CGST 1.5 %"
                            BLine = BLine1(6)
                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                            BLine1(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                            BLine = BLine1(7)
                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)

                            BAdd = BAdd + 1
                            BLine1(6) = "SGST 1.5 %"
                            BLine = BLine1(6)
                            rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                            BLine1(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                            BLine = BLine1(7)
                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            ' Round-off, and the Order Amount or TOTAL line after it, appear only
                            ' inside the tax branch. With PrnTax at 0, the block ends after the
                            ' Total and Discount lines.
                            If Val(PrnRndOff) <> 0 Then
                                BAdd = BAdd + 1
                                BLine1(6) = "Round Off"
                                BLine = BLine1(6)
                                rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                BLine1(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                                BLine = BLine1(7)
                                rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            End If

                            ' The Order Amount and TOTAL lines appear only when tax is non-zero
                            ' and the format is not EQ.
                            If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                                BAdd = BAdd + 1
                                BLine1(6) = "Order Amount"
                                BLine = BLine1(6)
                                rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                ' Order Amount = Total + round-off - discount, e.g. 50000.00 +
                                ' 0.40 - 500.00 = 49500.40. A zero result prints blank.
                                BLine1(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                                BLine = BLine1(7)
                                rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                                BAdd = BAdd + 1
                                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                                ' The balance at the end subtracts TotPurchaseAmount. The purchase
                                ' section below overwrites it when PURCHASE is set.
                                TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                            Else
                                BAdd = BAdd + 1
                                BLine1(6) = "TOTAL"
                                BLine = BLine1(6)
                                rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                                ' Reached only when discount and round-off are both zero, so this
                                ' prints PrnTotal.
                                BLine1(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))
                                BLine = BLine1(7)
                                rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                                e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            End If
                        End If
                    End If

                    ' TotSalesAmount feeds the Balance line for type C: balance = TotSalesAmount -
                    ' (advances + TotPurchaseAmount).
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                End If

                ' Sales sums are cleared so the purchase section totals only receipt rows.
                ' PrnDiscount and PrnRndOff carry over unless SALES is set.
                PrnTot = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' PURCHASE asks for the old-metal section. Without SALES it prints as a
                ' stand-alone purchase with bill number and date; with SALES it is headed
                ' EXCHANGE.
                If PURCHASE = True Then
                    If Not (SALES) Then
                        ' Stand-alone purchase heading: the bill number at X = 65, the PURCHASE
                        ' title at X = 360 in 12 point, and the date right-aligned in 23
                        ' characters from X = 660.
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            BLine = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                        Else
                            BLine = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 350, BAdd * 15 + TopMargin)

                        End If
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        BLine = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 600, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                    Else
                        ' As part of a sale, the heading is EXCHANGE at X = 360. In EQ format it
                        ' is the purchase-estimate heading, the same as without a sale.
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "EXCHANGE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                        Else
                            BLine = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 350, BAdd * 15 + TopMargin)
                        End If

                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)

                    End If
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)

                    ' Purchase header widths are 7 + 24 + 4 + 14 + 10 + 10 + 13 characters plus
                    ' six spaces, 88 in all, matching the width of the payment rows.
                    BLine1(0) = LSet("Qty", 7)
                    BLine1(1) = LSet("Description", 24)
                    BLine1(2) = RSet("HSN", 4)
                    BLine1(6) = RSet("", 10)
                    BLine1(3) = RSet("Gross Wt", 14)
                    BLine1(4) = RSet("Less Wt", 10)
                    BLine1(5) = RSet("Net Wt", 10)
                    BLine1(7) = RSet("Amount", 13)
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                    PrnTax = 0
                    ' With SALES set, discount and round-off are zeroed, so the purchase totals
                    ' below never show them. Without SALES, the values set before printing apply
                    ' to the purchase.
                    If SALES Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' StartLine is reset so purchase rows always list from the first row.
                    ' Afterwards it points past the last row, so on any later page the item loop
                    ' above prints nothing.
                    StartLine = 0
                    With DataSalView
                        For J As Integer = StartLine To .RowCount - 2
                            If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                                ' For BillType SR the less-weight column is left blank, yet the
                                ' wastage still goes into PrnPLessWt.
                                If UCase(Trim(.Item("BillType", J).Value & "")) = "SR" Then
                                    BLine1(4) = RSet("", 10)
                                Else
                                    BLine1(4) = RSet(Trim(.Item("Wastage", J).Value & ""), 10)
                                End If
                                BLine = Trim(.Item(0, StartLine).Value & "")
                                ' Val turns a blank or text Pieces cell into a number, so the Qty
                                ' column shows 0 for a blank.
                                BLine1(0) = LSet(Val(Trim(.Item("Pieces", J).Value & "")), 7)
                                ' Metal G and S print a generic description in place of the item
                                ' name.
                                If UCase(Trim(.Item("Metal", J).Value & "")) = "G" Then
                                    BLine1(1) = LSet("WORN OUT GOLD", 24)
                                ElseIf UCase(Trim(.Item("Metal", J).Value & "")) = "S" Then
                                    BLine1(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    BLine1(1) = LSet(Trim(.Item("ItemName", J).Value & ""), 24)
                                End If
                                ' Every purchase row carries the same fixed HSN text, whatever its
                                ' metal.
                                BLine1(2) = RSet("7106", 4)
                                BLine1(6) = RSet("", 10)
                                ' Weight, NetWeight and Amount print as cell text right-aligned to
                                ' their widths. Only the sums below go through Val.
                                BLine1(3) = RSet(Trim(.Item("Weight", J).Value & ""), 14)
                                BLine1(5) = RSet(Trim(.Item("NetWeight", J).Value & ""), 10)
                                BLine1(7) = RSet(Trim(.Item("Amount", J).Value & ""), 13)

                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)

                                ' PrnAmount, PrnTotal and PrnTax start from zero because they were
                                ' cleared before this section. The PrnP quantity and weight sums
                                ' are not cleared anywhere in this method.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", J).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", J).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", J).Value & ""))

                                PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", J).Value & ""))
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", J).Value & ""))
                                PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", J).Value & ""))
                                PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", J).Value & ""))

                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            End If

                            StartLine = StartLine + 1
                        Next
                    End With
                    ' Checked once, after all purchase rows are drawn. Row 40 is Y = 630, lower
                    ' than the 52 used for order rows. PURCHASE is still set when this returns, so
                    ' the next page prints the section again.
                    If BAdd > 40 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    ' Purchase total line: pieces, TOTAL, then gross, less and net weight to three
                    ' decimals and PrnAmount to two, all under the header's columns.
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    BLine1(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    BLine = ""
                    BLine1(0) = LSet(Val(PrnPQty), 7)
                    BLine1(1) = LSet("TOTAL", 24)
                    BLine1(2) = RSet("", 4)
                    BLine1(6) = RSet("", 10)
                    BLine1(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    BLine1(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    BLine1(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)

                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)

                    BLine1(0) = LSet("", 4)
                    BLine1(1) = LSet("", 24)
                    BLine1(2) = RSet("", 7)
                    BLine1(3) = RSet("", 14)
                    BLine1(4) = RSet("", 10)
                    BLine1(5) = RSet("", 10)
                    BLine1(6) = LSet("", 10)
                    ' Tax rows are 88 characters too: 4 + 24 + 7 + 21 + 1 + 1 + 10 + 13 plus seven
                    ' spaces. That puts the amount in the same column as the item rows. BLine1(2)
                    ' still holds the seven blanks set just above.
                    If Val(PrnTax) <> 0 Then
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(3) = LSet("", 21)
                        BLine1(4) = RSet("", 1)
                        BLine1(5) = RSet("", 1)
                        BLine1(6) = LSet("CGST 1.5 % ", 10)
                        ' Each of the two tax lines shows half of PrnTax. The Total line that
                        ' follows shows PrnTotal, summed from the receipt rows' Total cells.
                        BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(6) & " " & BLine1(7)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(3) = LSet("", 21)
                        BLine1(4) = RSet("", 1)
                        BLine1(5) = RSet("", 1)
                        BLine1(6) = LSet("SGST 1.5 % ", 10)
                        BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(6) & " " & BLine1(7)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Total", 10)
                        BLine1(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        ' This join leaves out slot 5 yet still makes 88 characters: 4 + 24 + 7 +
                        ' 14 + 10 + 10 + 13 plus six spaces. The label therefore lands just left
                        ' of the amount column.
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If

                    If Val(PrnDiscount) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Discount", 10)
                        BLine1(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If

                    If Val(PrnRndOff) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Round Off", 10)
                        ' Round-off prints negated here, and the bill amount below subtracts it. A
                        ' total of 20000.00 with round-off 0.30 and no discount gives 19999.70.
                        BLine1(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("BillAmount", 10)
                        ' BillAmount = Total - round-off - discount. Total 20000.00, round-off
                        ' 0.30 and discount 100.00 give 19899.70, and an exact zero prints blank.
                        BLine1(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                        ' Saved for the Balance line, where it is subtracted from TotSalesAmount
                        ' together with the advances.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)

                        ' The words use the magnitude rounded to a whole number by Format "0". A
                        ' zero amount gives a blank 74-character field.
                        If Val(TotPurchaseAmount) > 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            ' A negative amount is negated before it becomes words, so -500.00 is
                            ' spelled as five hundred with no minus.
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            BLine1(0) = LSet("", 74)
                        End If
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    Else
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            BLine1(0) = LSet("", 74)
                        End If
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If
                    'PURCHASE END HERE
                    With DataColl
                        ' Payment lines follow the purchase totals. Receipts are negated; CASH
                        ' reads TO PAY on receipts and CASH RECEIVED on issues, and ORDER reads
                        ' ORDER ADVANCE.
                        For I As Integer = 0 To .RowCount - 2
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 13)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = RSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine = Trim(.Item(0, 0).Value & "")
                            ' Details is right-aligned in 32 characters here, unlike the left
                            ' alignment of the advance receipt, so the label ends right next to
                            ' the amount.
                            BLine1(6) = RSet(Trim(.Item("Details", I).Value & ""), 32)
                            If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("TO PAY", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                    BLine1(6) = RSet("ORDER ADVANCE", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                Else
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                End If

                            Else
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("CASH RECEIVED", 32)
                                ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                    BLine1(6) = RSet("ORDER ADVANCE", 32)
                                End If
                                BLine1(7) = RSet(Trim(.Item("Amounts", I).Value & ""), 13)

                            End If
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6) & " " & BLine1(7)
                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        Next
                    End With
                    ' Cleared only once the section has printed in full.
                    PURCHASE = False
                Else
                    ' These three codes print the approximate order value, when non-zero, above
                    ' the payments, with the figure right-aligned in the amount column.
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                        ' OAppValue goes through Val, so a blank or non-numeric value hides the
                        ' line.
                        If Val(OAppValue) <> 0 Then
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 13)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = RSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine = ""
                            BLine1(6) = RSet("Approximate Value ", 32)
                            BLine1(7) = RSet(Format(Val(OAppValue), "0.00"), 13)
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6)
                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            ' The trimmed figure goes into the box from X = 650 to 755 in fr12
                            ' with right alignment, so it ends where the order amounts end.
                            BLine = Trim(BLine1(7))
                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            BLine = ""
                        End If
                    End If

                    ' Here the label is drawn as monospaced text and the amount separately,
                    ' right-aligned to X = 755 in fr12. This differs from the purchase path, where
                    ' the amount is part of the 88-character line. ORDER is not renamed on this
                    ' path.
                    With DataColl
                        For I As Integer = 0 To .RowCount - 2
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 13)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = RSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine = Trim(.Item(0, 0).Value & "")
                            BLine1(6) = RSet(Trim(.Item("Details", I).Value & ""), 32)
                            ' On this path a receipt's amount is negated whatever its Details, and
                            ' only CASH is renamed, to TO PAY.
                            If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("TO PAY", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                Else
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                End If
                            Else
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("CASH RECEIVED", 32)
                                End If
                                BLine1(7) = RSet(Trim(.Item("Amounts", I).Value & ""), 13)
                            End If
                            ' The monospaced line stops after Details: 4 + 13 + 7 + 14 + 32
                            ' characters plus four spaces, 74 in all. The amount is drawn on its
                            ' own to its right.
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6)

                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            BLine = Trim(BLine1(7))
                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            BLine = ""
                        Next
                    End With

                End If

                ' Same query as the single-page layout: one signed total per receipt number, date
                ' and rate, across all bills of this order.
                BLine = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
                BLine = BLine & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(OrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
                ' Runs on TranCon again. The advances are listed after the payment lines, one row
                ' each.
                Rs = SKDATA(BLine, TranCon)
                Dim TAdvAmt As Double = 0
                Dim TAdvWt As Double = 0
                Dim rLines As Integer = 0
                While Rs.Read
                    rLines = rLines + 1
                    ' Checked before each advance is drawn. The query runs afresh on the next
                    ' page.
                    If BAdd > 52 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If

                    If OrderType = "C" Then
                        BAdd = BAdd + 1
                        BLine = "Advance Date"
                        ' Advance Date is right-aligned in a box ending at X = 390. The colon sits
                        ' at 390, and the date is right-aligned to X = 500, just before the
                        ' Receipt No label at 500.
                        rec = New RectangleF(LeftMargin + 5 + 55, BAdd * 15 + TopMargin, 270, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                        BLine = ":"
                        rec = New RectangleF(LeftMargin + 5 + 55 + 270, BAdd * 15 + TopMargin, 10, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                        BLine = Format(Rs.Item("Rdate"), "dd/MMM/yyyy")
                        rec = New RectangleF(LeftMargin + 5 + 55 + 280, BAdd * 15 + TopMargin, 100, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)

                        BLine = "Receipt No : " & Trim(Rs.Item("RecIssNo") & "")
                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                        ' The signed amount from the query, with two decimals, so a net issue
                        ' prints negative.
                        BLine1(7) = Format(Val(Rs.Item("Amt") & ""), "0.00")
                        BLine = BLine1(7)
                        rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                    Else
                        BAdd = BAdd + 1
                        If Val(Rs.Item("Wt") & "") <> 0 Then
                            ' Shows the stored figures as amount / rate = weight, e.g. 60000.00 /
                            ' 6000.00 = 10.000 gm. Nothing is calculated here.
                            BLine = "Advance Wt : " & Format(Val(Rs.Item("Amt") & ""), "0.00") & " / " & Format(Val(Rs.Item("Rate") & ""), "0.00") & " = " & Format(Val(Rs.Item("Wt") & ""), "0.000") & " gm Date : " & Format(Rs.Item("Rdate"), "dd/MMM/yyyy")
                            ' The weight line spans X = 65 to 500, right-aligned. The Receipt No
                            ' label follows on the same row at X = 500.
                            rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 435, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                        Else
                            BLine = "Advance Date"
                            rec = New RectangleF(LeftMargin + 5 + 55, BAdd * 15 + TopMargin, 270, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            BLine = ":"
                            rec = New RectangleF(LeftMargin + 5 + 55 + 270, BAdd * 15 + TopMargin, 10, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                            BLine = Format(Rs.Item("Rdate"), "dd/MMM/yyyy")
                            rec = New RectangleF(LeftMargin + 5 + 55 + 280, BAdd * 15 + TopMargin, 100, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                            BLine1(7) = Format(Val(Rs.Item("Amt") & ""), "0.00")
                            BLine = BLine1(7)
                            rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)

                        End If

                        BLine = "Receipt No : " & Trim(Rs.Item("RecIssNo") & "")
                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                    End If
                    ' TAdvAmt sums the signed advance amounts, receipts positive and issues
                    ' negative, and feeds the Balance line below.
                    TAdvAmt = Val(TAdvAmt) + Val(Rs.Item("Amt") & "")
                    TAdvWt = Val(TAdvWt) + Val(Rs.Item("wt") & "")
                End While

                ' Balance prints only for type C with a non-zero advance total. TotSalesAmount
                ' 80000, advances 20000 and TotPurchaseAmount 15000 give 45000.00; an exact zero
                ' prints "Nil". For the three codes with an approximate value, the balance is that
                ' value minus advances.
                If OrderType = "C" Then
                    ' With no advances, or advances that net to exactly zero, no Balance line is
                    ' printed.
                    If Val(TAdvAmt) <> 0 Then
                        BAdd = BAdd + 1
                        BLine = "Balance"
                        rec = New RectangleF(LeftMargin + 5 + 435, BAdd * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mrs)
                        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                            If Val(OAppValue) <> 0 Then
                                ' A non-zero OAppValue is used in place of the sales formula:
                                ' 90000 with advances of 20000 gives 70000.00. With OAppValue at
                                ' zero, the sales formula applies.
                                BLine1(7) = IIf(Val(OAppValue) - Val(TAdvAmt) = 0, "Nil", Format(Val(OAppValue) - Val(TAdvAmt), "0.00"))
                            Else
                                BLine1(7) = IIf(Val(TotSalesAmount) - (Val(TAdvAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(TAdvAmt) + Val(TotPurchaseAmount)), "0.00"))
                            End If
                        Else
                            BLine1(7) = IIf(Val(TotSalesAmount) - (Val(TAdvAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(TAdvAmt) + Val(TotPurchaseAmount)), "0.00"))
                        End If
                        BLine = BLine1(7)
                        rec = New RectangleF(LeftMargin + 5 + 585, (BAdd) * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(BLine, fr12, Brushes.Black, rec, Mls)
                    End If
                Else
                    ' Other types print no balance but still add one row before the photo.
                    BAdd = BAdd + 1
                End If

                ' The photo is drawn 250 by 250 at X = 10, just under the last row. DrawImage
                ' throws if PhotoPicture holds no image.
                e.Graphics.DrawImage(PhotoPicture.Image, 10, BAdd * 15 + TopMargin + 10, 250, 250)

                If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    ' Signature captions sit at fixed row 48 on the 20-unit pitch, Y = 990,
                    ' whatever the content above.
                    BAdd = 48
                    BLine = "Receiver Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 55, BAdd * 20 + TopMargin)
                    BLine = "Authorized Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 330, BAdd * 20 + TopMargin)
                    BLine = "Customer Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 600, BAdd * 20 + TopMargin)
                End If

            Else

                ' Repair layout: one monospaced 88-character line per item, with remarks indented
                ' under it.
                If SalesP Then
                    ' REPAIR BOOKING title in the 40-high centred box, one row below the rule.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        BAdd = BAdd + 1
                        BLine = "REPAIR BOOKING"

                        rec = New RectangleF(LeftMargin + 5, BAdd * 15 + TopMargin, 675, 40)
                        e.Graphics.DrawString(BLine, SIZE, Brushes.Black, rec, st)
                    Else
                        ' In EQ format BAdd is not advanced first, so the estimate number and
                        ' title sit on BAdd's own row, 10 units above the rule just drawn.
                        BLine = LSet("EstimateNo: " & PrnBillNo, 20)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BLine = "ESTIMATE"
                        PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                    End If
                    PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                    BAdd = BAdd + 2
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)

                    ' Same column header as the purchase table, 88 characters wide in the
                    ' monospaced face.
                    BLine1(0) = LSet("Qty", 7)
                    BLine1(1) = LSet("Description", 24)
                    BLine1(2) = RSet("HSN", 4)
                    BLine1(6) = RSet("", 10)
                    BLine1(3) = RSet("Gross Wt", 14)
                    BLine1(4) = RSet("Less Wt", 10)
                    BLine1(5) = RSet("Net Wt", 10)
                    BLine1(7) = RSet("Amount", 13)
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)

                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)

                    Dim BillLine As Integer = 0
                    With DataSalView

                        ' Resumes at StartLine like the order loop, but every remaining item is
                        ' drawn before the single break test. After a break, the next page finds
                        ' StartLine past the rows and goes straight to the totals.
                        For I As Integer = StartLine To .RowCount - 2
                            If UCase(Trim(.Item("RecIss", I).Value & "")) <> "R" Then
                                BLine = Trim(.Item(0, StartLine).Value & "")
                                BLine1(0) = LSet(Val(Trim(.Item("Pieces", I).Value & "")), 7)
                                ' Description is 28 wide and HSN empty, so the row still makes 88
                                ' characters: 7 + 28 + 0 + 14 + 10 + 10 + 13 plus six spaces.
                                BLine1(1) = LSet(Trim(.Item("ItemName", I).Value & ""), 28)
                                BLine1(2) = ""

                                BLine1(3) = RSet(Trim(.Item("Weight", I).Value & ""), 14)
                                BLine1(4) = RSet(Trim(.Item("LessWeight", I).Value & ""), 10)
                                BLine1(5) = RSet(Trim(.Item("NetWeight", I).Value & ""), 10)
                                BLine1(6) = RSet("", 10)
                                BLine1(7) = RSet(Trim(.Item("Amount", I).Value & ""), 13)
                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)

                                ' These sums take every non-receipt row, whereas the order layout
                                ' adds Amount, Total and Tax only for type C main rows.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", I).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", I).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", I).Value & ""))

                                PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", I).Value & ""))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", I).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", I).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", I).Value & ""))

                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)

                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                                BLine = ""

                                If Trim(.Item("Remarks", I).Value & "") <> "" Then
                                    BLine = Trim(.Item("Remarks", I).Value & "")
                                    BAdd = BAdd + 1
                                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                    ' Remarks take one extra row, indented by eight blanks under
                                    ' the description.
                                    e.Graphics.DrawString(Space(8) & BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                                End If

                                BLine = ""
                            End If
                            StartLine = StartLine + 1

                        Next
                    End With
                    ' Same row-40 break as the purchase table, checked once after every item is
                    ' drawn.
                    If BAdd > 40 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    BLine = ""
                    ' The TOTAL row holds the quantity sum and the three weight sums to three
                    ' decimals.
                    BLine1(0) = LSet(Val(PrnSQty), 7)
                    BLine1(1) = LSet("TOTAL", 24)
                    BLine1(2) = RSet("", 4)
                    ' Slots are filled out of order: (6) holds gross, (3) less and (4) net weight.
                    ' The join below takes 0, 1, 2, 6, 3, 4, 7, so the totals sit under the Gross,
                    ' Less and Net headings.
                    BLine1(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)

                    BLine1(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                    BLine1(5) = RSet("", 10)
                    BLine1(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                    ' Outside EQ every code totals PrnAmount; in EQ these four codes show PrnTotal
                    ' instead.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            BLine1(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        Else
                            BLine1(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    Else
                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                            BLine1(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        Else
                            BLine1(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                        End If
                    End If
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(6) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    ' The discount line uses the same 88-character frame as the tax lines: the
                    ' label in slot 6 and the amount right-aligned in 13 characters.
                    BLine1(0) = LSet("", 4)
                    BLine1(1) = LSet("", 24)
                    BLine1(2) = RSet("", 7)
                    BLine1(3) = RSet("", 14)
                    BLine1(4) = RSet("", 10)
                    BLine1(5) = RSet("", 10)
                    BLine1(6) = LSet("", 10)
                    If Val(PrnDiscount) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Discount", 10)
                        BLine1(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        ' Tax, round-off and the bill amount or total appear only outside EQ
                        ' format, and only when PrnTax is non-zero.
                        If Val(PrnTax) <> 0 Then

                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 24)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = LSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine1(6) = LSet("CGST 1.5 % ", 10)
                            BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                            ' Slot 3 is LSet to 14 here, and the join skips slot 5, giving 4 + 24
                            ' + 7 + 14 + 10 + 10 + 13 characters plus six spaces, 88 in all.
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            BAdd = BAdd + 1
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 24)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = LSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine1(6) = LSet("SGST 1.5 % ", 10)
                            BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            If Val(PrnRndOff) <> 0 Then
                                BLine1(0) = LSet("", 4)
                                BLine1(1) = LSet("", 24)
                                BLine1(2) = RSet("", 7)
                                BLine1(3) = RSet("", 14)
                                BLine1(4) = RSet("", 10)
                                BLine1(5) = RSet("", 10)
                                BLine1(6) = LSet("Round Off", 10)
                                BLine1(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            End If
                            If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                                BLine1(0) = LSet("", 4)
                                BLine1(1) = LSet("", 24)
                                BLine1(2) = RSet("", 7)
                                BLine1(3) = RSet("", 14)
                                BLine1(4) = RSet("", 10)
                                BLine1(5) = RSet("", 10)
                                BLine1(6) = LSet("BillAmount", 10)
                                ' Bill amount here = Total + round-off - discount. It is stored as
                                ' TotPurchaseAmount for the balance.
                                BLine1(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                                BAdd = BAdd + 1
                                e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                                TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                            Else
                                BLine1(0) = LSet("", 4)
                                BLine1(1) = LSet("", 24)
                                BLine1(2) = RSet("", 7)
                                BLine1(3) = RSet("", 14)
                                BLine1(4) = RSet("", 10)
                                BLine1(5) = RSet("", 10)
                                BLine1(6) = LSet("Total", 10)
                                ' Reached only with discount and round-off both zero, so this
                                ' prints PrnTotal. A zero total prints blank.
                                BLine1(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            End If
                        End If
                    End If
                    ' Same formula as the order layout, with the discount added. No Balance line
                    ' in this layout reads it.
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                End If

                ' The sales sums are cleared before the purchase section, as in the order layout.
                PrnTot = 0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0

                ' The purchase section, its totals and the payment lines follow the order layout:
                ' a single row-40 break, and PURCHASE cleared once the section completes.
                If PURCHASE = True Then
                    If Not (SALES) Then
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            BLine = LSet("BillNo   : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                        Else
                            BLine = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 350, BAdd * 15 + TopMargin)

                        End If
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        BLine = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 600, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                    Else
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "EXCHANGE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 300, BAdd * 15 + TopMargin)
                        Else
                            BLine = LSet("Estimate No : " & PrnBillNo, 20)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            PO9 = New Font("Lucida Console", 12, FontStyle.Bold)
                            BLine = "PURCHASE ESTIMATE"
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 350, BAdd * 15 + TopMargin)
                        End If

                        PO9 = New Font("Lucida Console", 9, FontStyle.Bold)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)

                    End If
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)

                    BLine1(0) = LSet("Qty", 7)
                    BLine1(1) = LSet("Description", 24)
                    BLine1(2) = RSet("HSN", 4)
                    BLine1(6) = RSet("", 10)
                    BLine1(3) = RSet("Gross Wt", 14)
                    BLine1(4) = RSet("Less Wt", 10)
                    BLine1(5) = RSet("Net Wt", 10)
                    BLine1(7) = RSet("Amount", 13)
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin, 760, BAdd * 15 + TopMargin)
                    PrnTax = 0
                    If SALES Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' StartLine restarts at 0 for the receipt rows and ends up past the last row,
                    ' so any later page prints no item rows.
                    StartLine = 0
                    With DataSalView
                        For J As Integer = StartLine To .RowCount - 2
                            If UCase(Trim(.Item("RecIss", J).Value & "")) = "R" Then
                                If UCase(Trim(.Item("BillType", J).Value & "")) = "SR" Then
                                    BLine1(4) = RSet("", 10)
                                Else
                                    BLine1(4) = RSet(Trim(.Item("Wastage", J).Value & ""), 10)
                                End If
                                BLine = Trim(.Item(0, StartLine).Value & "")
                                BLine1(0) = LSet(Val(Trim(.Item("Pieces", J).Value & "")), 7)
                                If UCase(Trim(.Item("Metal", J).Value & "")) = "G" Then
                                    BLine1(1) = LSet("WORN OUT GOLD", 24)
                                ElseIf UCase(Trim(.Item("Metal", J).Value & "")) = "S" Then
                                    BLine1(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    BLine1(1) = LSet(Trim(.Item("ItemName", J).Value & ""), 24)
                                End If
                                BLine1(2) = RSet("7106", 4)
                                BLine1(6) = RSet("", 10)
                                BLine1(3) = RSet(Trim(.Item("Weight", J).Value & ""), 14)
                                BLine1(5) = RSet(Trim(.Item("NetWeight", J).Value & ""), 10)
                                BLine1(7) = RSet(Trim(.Item("Amount", J).Value & ""), 13)

                                BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)

                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", J).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", J).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", J).Value & ""))

                                PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", J).Value & ""))
                                PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", J).Value & ""))
                                PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", J).Value & ""))
                                PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", J).Value & ""))

                                BAdd = BAdd + 1
                                PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                            End If

                            StartLine = StartLine + 1
                        Next
                    End With
                    ' Same row-40 break as the order layout. PURCHASE is still set when this
                    ' returns, so the next page prints this section again.
                    If BAdd > 40 Then
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                    BLine1(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)
                    BLine = ""
                    BLine1(0) = LSet(Val(PrnPQty), 7)
                    BLine1(1) = LSet("TOTAL", 24)
                    BLine1(2) = RSet("", 4)
                    BLine1(6) = RSet("", 10)
                    BLine1(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    BLine1(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    BLine1(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                    BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(7)
                    BAdd = BAdd + 1
                    PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)

                    BAdd = BAdd + 1
                    e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)

                    BLine1(0) = LSet("", 4)
                    BLine1(1) = LSet("", 24)
                    BLine1(2) = RSet("", 7)
                    BLine1(3) = RSet("", 14)
                    BLine1(4) = RSet("", 10)
                    BLine1(5) = RSet("", 10)
                    BLine1(6) = LSet("", 10)
                    If Val(PrnTax) <> 0 Then
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(3) = LSet("", 21)
                        BLine1(4) = RSet("", 1)
                        BLine1(5) = RSet("", 1)
                        BLine1(6) = LSet("CGST 1.5 % ", 10)
                        BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(6) & " " & BLine1(7)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(3) = LSet("", 21)
                        BLine1(4) = RSet("", 1)
                        BLine1(5) = RSet("", 1)
                        BLine1(6) = LSet("SGST 1.5 % ", 10)
                        BLine1(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(5) & " " & BLine1(6) & " " & BLine1(7)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Total", 10)
                        BLine1(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If

                    If Val(PrnDiscount) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Discount", 10)
                        BLine1(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If

                    If Val(PrnRndOff) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("Round Off", 10)
                        BLine1(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    End If
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)
                        BLine1(6) = LSet("BillAmount", 10)
                        ' BillAmount is Total - round-off - discount here too. Its value is also
                        ' kept in TotPurchaseAmount just below.
                        BLine1(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        BAdd = BAdd + 1
                        e.Graphics.DrawLine(Pens.Gray, LeftMargin - 27, BAdd * 15 + TopMargin + 10, 760, BAdd * 15 + TopMargin + 10)
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            BLine1(0) = LSet("", 74)
                        End If
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                    Else
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        BLine1(0) = LSet("", 4)
                        BLine1(1) = LSet("", 24)
                        BLine1(2) = RSet("", 7)
                        BLine1(3) = RSet("", 14)
                        BLine1(4) = RSet("", 10)
                        BLine1(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            BLine1(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            BLine1(0) = LSet("", 74)
                        End If
                        BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(4) & " " & BLine1(6) & " " & BLine1(7)
                        BAdd = BAdd + 1
                        PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If
                    ' Payment lines after the purchase totals. Receipts are negated, CASH becomes
                    ' TO PAY or CASH RECEIVED, and ORDER becomes ORDER ADVANCE.
                    With DataColl

                        For I As Integer = 0 To .RowCount - 2
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 13)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = RSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine = Trim(.Item(0, 0).Value & "")
                            BLine1(6) = RSet(Trim(.Item("Details", I).Value & ""), 32)
                            If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("TO PAY", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                    BLine1(6) = RSet("ORDER ADVANCE", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                Else
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                End If

                            Else
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("CASH RECEIVED", 32)
                                ElseIf UCase(Trim(BLine1(6))) = "ORDER" Then
                                    BLine1(6) = RSet("ORDER ADVANCE", 32)
                                End If
                                BLine1(7) = RSet(Trim(.Item("Amounts", I).Value & ""), 13)

                            End If
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6) & " " & BLine1(7)
                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        Next
                    End With
                    PURCHASE = False
                Else
                    ' Without a purchase, the payments print as full 88-character rows. Receipts
                    ' are negated and only CASH is renamed.
                    With DataColl
                        For I As Integer = 0 To .RowCount - 2
                            BLine1(0) = LSet("", 4)
                            BLine1(1) = LSet("", 13)
                            BLine1(2) = RSet("", 7)
                            BLine1(3) = RSet("", 14)
                            BLine1(4) = RSet("", 10)
                            BLine1(5) = RSet("", 10)
                            BLine = Trim(.Item(0, 0).Value & "")
                            BLine1(6) = RSet(Trim(.Item("Details", I).Value & ""), 32)
                            If UCase(Trim(.Item("RecIss", I).Value & "")) = "R" Then
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("TO PAY", 32)
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                Else
                                    BLine1(7) = RSet(Format(Val(Trim(.Item("Amounts", I).Value & "")) * -1, "0.00"), 13)
                                End If
                            Else
                                If UCase(Trim(BLine1(6))) = "CASH" Then
                                    BLine1(6) = RSet("CASH RECEIVED", 32)
                                End If
                                BLine1(7) = RSet(Trim(.Item("Amounts", I).Value & ""), 13)
                            End If
                            BLine = BLine1(0) & " " & BLine1(1) & " " & BLine1(2) & " " & BLine1(3) & " " & BLine1(6) & " " & BLine1(7)
                            BAdd = BAdd + 1
                            PO9 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(BLine, PO9, Brushes.Black, LeftMargin + 5, BAdd * 15 + TopMargin)
                        Next
                    End With
                End If

                ' Same fixed signature row as the order layout, row 48 on the 20-unit pitch, Y =
                ' 990.
                If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                    BAdd = 48
                    BLine = "Receiver Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 55, BAdd * 20 + TopMargin)
                    BLine = "Authorized Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 330, BAdd * 20 + TopMargin)
                    BLine = "Customer Signature"
                    e.Graphics.DrawString(BLine, fb16, Brushes.Black, 600, BAdd * 20 + TopMargin)
                End If

                ' Final page: no further page is requested.
                BAdd = 52
                e.HasMorePages = False

            End If

        End If

    End Sub


End Class
