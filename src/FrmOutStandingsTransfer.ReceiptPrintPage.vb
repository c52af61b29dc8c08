' Draws a one-page outstanding receipt when SKPrint raises PrintPage. The receipt key (reference
' number, bill number, year-control text and receipt date) comes from the first five lines of
' SupSalPrint.txt under SKCurDir. The main Outstanding and Collection lookups filter on that key
' and skip rows whose de is 'Y'. The layout depends on compcode. For four listed codes the
' customer header and every later line are drawn twice on the page, the second copy 37 lines
' lower. Any other code gets a single copy with a bill-date header and an entry-point heading.
' Both layouts then pick a payment mode from Collection flags, print the amount in figures and in
' words, list each matching Outstanding row with a signed total, and add discount and received
' lines when a discount exists.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All drawing happens in this one call, and HasMorePages is set False at the end, so the whole
    ''' receipt must fit on one page. The method reads class-level values it does not declare:
    ''' compcode, SKCurDir, TRANDB, MAINDB, MainCon, TranCon, ap and reccount.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' drr is reused for the Collection and Outstanding queries in turn, and the code closes
        ' each reader before reassigning drr.
        Dim drr As SqlDataReader
        ' drr1 holds only the customer record and is read through MainCon, while drr uses TranCon.
        Dim drr1 As SqlDataReader
        Dim dtPrintDate As Date
        Dim BillNo As Double
        Dim CustName As String
        Dim RefNo As Double
        Dim YearCode As String
        Dim PrintLine As String = ""
        Dim HeadLn As Boolean = False
        Dim PaymentMode As String
        Dim LineCnt As Integer = 0
        ' Every drawing call adds StCol to the y coordinate and StRow to the x coordinate, so
        ' StCol acts as the top offset and StRow as the left offset.
        Dim StCol As Integer = 10
        Dim StRow As Integer = 210
        Dim PrintFooterFlag As Boolean


        ' Font pairs by point size 6 to 14, one regular and one bold in each pair. At size 6 the
        ' bold member is Tmpf; at the other sizes it is the Tmppf member, so check the style
        ' before swapping fonts. Tmppf7 is used only for the entry-point heading.
        Dim Tmpf, Tmppf, Tmpf1, Tmppf1, Tmpf2, Tmppf2, Tmpf3, Tmppf3, Tmpf4, Tmppf4, Tmpf5, Tmppf5 As Font
        Dim Tmpf6, Tmppf6, Tmppf7 As Font
        Dim printFont As Font
        Dim sfa As StringFormat

        ' sfa left-aligns text in its rectangle, and LineLimit stops a partly fitting last line
        ' from being drawn when text is taller than the rectangle.
        sfa = New StringFormat
        sfa.Alignment = StringAlignment.Near
        sfa.FormatFlags = StringFormatFlags.LineLimit

        ' sfa1 right-aligns, so the payment-mode and amount text ends at the rectangle's right
        ' edge.
        Dim sfa1 As New StringFormat
        sfa1.Alignment = StringAlignment.Far
        sfa1.FormatFlags = StringFormatFlags.LineLimit

        ' sfa0 centres text and is used for the receipt title and the entry-point heading.
        Dim sfa0 As New StringFormat
        sfa0.Alignment = StringAlignment.Center
        sfa0.FormatFlags = StringFormatFlags.LineLimit

        Dim rec1 As RectangleF = New RectangleF(80, 0, 150, 15)
        Dim penline1 As New Pen(Color.Black, 1)

        Tmppf = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Tmpf = New Font("BebasNeue-Bold", 6, FontStyle.Bold)

        Tmpf1 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Tmppf1 = New Font("BebasNeue-Bold", 8, FontStyle.Bold)

        Tmpf2 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Tmppf2 = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        Tmpf3 = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Tmppf3 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)

        Tmpf4 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Tmppf4 = New Font("BebasNeue-Bold", 11, FontStyle.Bold)

        Tmpf5 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Tmppf5 = New Font("BebasNeue-Bold", 12, FontStyle.Bold)

        Tmpf6 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Tmppf6 = New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        Tmppf7 = New Font("Times New Roman", 16, FontStyle.Bold)

        Dim pfont As Font
        pfont = New Font("Lucida Console", 10, FontStyle.Bold)

        Dim brushprint As New SolidBrush(Color.Black)

        ' Height of one printed line in the single-copy layout. The two-copy branch sets it to 15,
        ' so LineCnt * rowcnt there matches the fixed 15 used for the second copy.
        Dim rowcnt As Integer = 20
        ' Fixed-width column strings reused for the payment row, the bill table header, each bill
        ' row and the total lines.
        Dim SnArr(10) As String
        Dim BalAmount As Double = 0

        Dim SupStr As String = ""
        Dim EntryReason As String = ""
        ' Reads the receipt key from SupSalPrint.txt under SKCurDir. If the file is missing,
        ' FileOpen throws and nothing is drawn.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, OpenShare.Default, Len(1))
        Dim Cn As Integer = 0
        While Not EOF(1)
            Cn = Cn + 1
            ap = LineInput(1)
            ' Each line is a label, a colon and a value, and only the text after the first colon
            ' is kept. With no colon, InStr returns 0 and the whole line is taken. Lines after the
            ' fifth are read but ignored.
            If Cn = 1 Then
                ' CDbl throws on non-numeric text, so the first two lines must hold plain numbers.
                RefNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Cn = 2 Then
                BillNo = CDbl(Mid(ap, InStr(1, ap, ":") + 1))
            ElseIf Cn = 3 Then
                SupStr = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cn = 4 Then
                ' EntryReason becomes the yearcontrol filter in each later query, with its single
                ' quotes doubled each time it is placed into SQL.
                EntryReason = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf Cn = 5 Then
                Dim dd As Date
                dd = CDate(Mid(ap, InStr(1, ap, ":") + 1))
                ' Formatting to dd/MMM/yyyy and parsing back drops any time part, so the rdate
                ' comparisons below see only the date.
                dtPrintDate = CDate(dd.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        LineCnt = 0
        LineCnt = LineCnt + 0
        Dim CommonStr As String = ""
        ' For these four codes the page carries two copies of the receipt. Each draw is repeated
        ' at (LineCnt + 37) * 15 + StCol, which with rowcnt 15 is 555 units below the first copy.
        ' For example, a line at LineCnt 2 lands at y 60 and its copy at y 615.
        If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
            ' Two-copy layout uses 15-unit lines and a top offset of 30. LineCnt starts at -3, so
            ' the first customer line (LineCnt -2) lands at y -30 + 30 = 0.
            rowcnt = 15
            LineCnt = -3
            StCol = 30
            StRow = 60
            StRow = 30
            ' Fetches the customer from the first matching Outstanding row for the receipt key.
            ' TOP 1 yields one customer even when several rows match, and no row when none match.
            drr1 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If drr1.Read Then
                LineCnt = LineCnt + 1
                ' Salutation falls back to Mr/Ms when blank; the joined name line is kept in
                ' CommonStr.
                PrintLine = IIf(Trim(drr1("Salutation") & "") = "", "Mr/Ms", Trim(drr1("Salutation") & "")) & " : " & drr1("Cusname") & ""
                CommonStr = PrintLine
                ' Customer lines are indented 105 units past StRow, drawn in 10-point bold, and
                ' repeated 37 lines lower for the second copy.
                rec1 = New RectangleF(StRow + 5 + 100, (LineCnt * 15) + (StCol), 475, 25)
                e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 25)
                e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                pfont = New Font("Lucida Console", 9, FontStyle.Bold)

                ' Each optional detail line advances LineCnt only when it has text, so blank
                ' customer fields leave no empty rows.
                PrintLine = Trim(drr1("Cof") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)

                End If
                PrintLine = ""
                ' Door number and first address line are joined with ", " only when both are
                ' non-blank; either one alone prints as is.
                PrintLine = Trim(drr1("DoorNo") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Add1") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = PrintLine & Trim(drr1("Add1") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                ' Second and third address lines follow the same rule: a comma only between two
                ' non-blank parts.
                PrintLine = Trim(drr1("Add2") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("add3") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("add3") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                PrintLine = ""
                ' Area, city and pincode form one line such as "Area, City-Pincode". The comma and
                ' hyphen are added only when the text on both sides is non-blank.
                PrintLine = Trim(drr1("Area") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("City") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("City") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Pincode") & "") <> "" Then
                    PrintLine = PrintLine & "-"
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("Pincode") & "")
                If Trim(PrintLine) <> "" And Trim(PrintLine) <> "-" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                ' Cell and phone share one line in 10-point regular, one size larger than the
                ' address lines.
                PrintLine = Trim(drr1("Cell") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Phone") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("Phone") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
                End If

                ' Builds "GSTIN : x, PAN NO : y", leaving out either label when its field is
                ' blank, and prints it bold.
                PrintLine = Trim(drr1("GstNos") & "")
                If Trim(drr1("GstNos") & "") <> "" Then
                    PrintLine = "GSTIN : " & Trim(drr1("GstNos") & "")
                End If
                If Trim(PrintLine) <> "" And Trim(drr1("PanNo") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                If Trim(drr1("PanNo") & "") <> "" Then
                    PrintLine = PrintLine & "PAN NO : " & Trim(drr1("PanNo") & "")

                End If

                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                    rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                End If
            Else
                ' No customer row: the address block is skipped and LineCnt jumps to 4, so the
                ' title still starts below the empty header area.
                LineCnt = 4
            End If
            drr1.Close()
            If LineCnt < 4 Then
                LineCnt = 4
            End If
            ' Separator at y = LineCnt * 15 + StCol + 10, across to x 790. With LineCnt 5 that is
            ' y 115, and its copy is at y 670.
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 0, LineCnt * 15 + (StCol + 10), 790, LineCnt * 15 + StCol + 10)
            e.Graphics.DrawLine(Pens.Gray, StRow + 0, ((LineCnt + 37) * 15) + (StCol + 10), 790, ((LineCnt + 37) * 15) + StCol + 10)
            LineCnt = LineCnt + 1

            ' Title, bill number and date share one line: the centred 14-point title spans 675
            ' units, the bill number sits at the left and the date starts at StRow + 540.
            PrintLine = "OUTSTANDING RECEIPT"
            rec1 = New RectangleF(StRow + 5, LineCnt * 15 + StCol, 675, 40)
            e.Graphics.DrawString(PrintLine, Tmppf6, System.Drawing.Brushes.Black, rec1, sfa0)
            rec1 = New RectangleF(StRow + 5, ((LineCnt + 37) * 15) + (StCol), 675, 40)
            e.Graphics.DrawString(PrintLine, Tmppf6, System.Drawing.Brushes.Black, rec1, sfa0)

            PrintLine = "BILL NO"
            rec1 = New RectangleF(StRow + 5, LineCnt * 15 + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 5, ((LineCnt + 37) * 15) + (StCol), 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = ":"
            rec1 = New RectangleF(StRow + 5 + 100, LineCnt * 15 + StCol, 10, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 5 + 100, ((LineCnt + 37) * 15) + (StCol), 10, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            ' Assigning the Double to a String uses its default conversion, so a whole bill number
            ' prints with no decimals.
            PrintLine = BillNo
            rec1 = New RectangleF(StRow + 5 + 110, LineCnt * 15 + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 5 + 110, ((LineCnt + 37) * 15) + (StCol), 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = "DATE"
            rec1 = New RectangleF(StRow + 540, LineCnt * 15 + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 540, ((LineCnt + 37) * 15) + (StCol), 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = ":"
            rec1 = New RectangleF(StRow + 540 + 100, LineCnt * 15 + StCol, 10, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 540 + 100, ((LineCnt + 37) * 15) + (StCol), 10, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            ' The date is printed in the same dd/MMM/yyyy form used for the queries.
            PrintLine = Format(dtPrintDate, "dd/MMM/yyyy")
            rec1 = New RectangleF(StRow + 540 + 110, LineCnt * 15 + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)
            rec1 = New RectangleF(StRow + 540 + 110, ((LineCnt + 37) * 15) + (StCol), 100, 20)
            e.Graphics.DrawString(PrintLine, Tmppf4, System.Drawing.Brushes.Black, rec1, sfa)

            ' Leaves a blank line after the title row before the next rule.
            LineCnt = LineCnt + 2
            pfont = New Font("Lucida Console", 9, FontStyle.Bold)

            e.Graphics.DrawLine(Pens.Gray, StRow + 0, LineCnt * 15 + StCol, 790, LineCnt * 15 + StCol)
            e.Graphics.DrawLine(Pens.Gray, StRow + 0, ((LineCnt + 37) * 15) + (StCol), 790, ((LineCnt + 37) * 15) + StCol)
        Else
            ' Single-copy layout: 20-unit lines, left offset 210 and top offset 10, with bill
            ' number and bill date at the top. Nothing in this branch draws a second copy.
            PrintLine = "BILL NO"
            rec1 = New RectangleF(StRow + 5, LineCnt * rowcnt + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = ":"
            rec1 = New RectangleF(StRow + 5 + 100, LineCnt * rowcnt + StCol, 10, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = BillNo
            rec1 = New RectangleF(StRow + 5 + 110, LineCnt * rowcnt + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            ' Bill date goes one line below the bill number, at y 30.
            LineCnt = LineCnt + 1
            PrintLine = "BILL DATE"
            rec1 = New RectangleF(StRow + 5, LineCnt * rowcnt + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = ":"
            rec1 = New RectangleF(StRow + 5 + 100, LineCnt * rowcnt + StCol, 10, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            PrintLine = Format(dtPrintDate, "dd/MMM/yyyy")
            rec1 = New RectangleF(StRow + 5 + 110, LineCnt * rowcnt + StCol, 100, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)

            LineCnt = LineCnt + 1
            ' Rule from x 193 (210 + 5 + 5 - 27) to 760 at LineCnt 2, which is y 2 * 20 + 20 = 60.
            e.Graphics.DrawLine(Pens.Gray, StRow + 5 + 5 - 27, LineCnt * rowcnt + (StCol + 10), 760, LineCnt * rowcnt + StCol + 10)
            ' Same customer lookup as the two-copy branch, drawn once at left offset 215.
            drr1 = SKDATA("Select * from customer where CusCode=(Select top 1 cusCode from " & TRANDB & ".Dbo.Outstanding S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "') ", MainCon)
            If drr1.Read Then
                LineCnt = LineCnt + 1
                PrintLine = IIf(Trim(drr1("Salutation") & "") = "", "Mr/Ms", Trim(drr1("Salutation") & "")) & " : " & drr1("Cusname") & ""
                CommonStr = PrintLine
                rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 25)
                e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                pfont = New Font("Lucida Console", 9, FontStyle.Bold)

                PrintLine = Trim(drr1("Cof") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                PrintLine = ""
                PrintLine = Trim(drr1("DoorNo") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Add1") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = PrintLine & Trim(drr1("Add1") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                PrintLine = Trim(drr1("Add2") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("add3") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("add3") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                PrintLine = ""
                PrintLine = Trim(drr1("Area") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("City") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("City") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Pincode") & "") <> "" Then
                    PrintLine = PrintLine & "-"
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("Pincode") & "")
                If Trim(PrintLine) <> "" And Trim(PrintLine) <> "-" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
                PrintLine = Trim(drr1("Cell") & "")
                If Trim(PrintLine) <> "" And Trim(drr1("Phone") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                PrintLine = Trim(PrintLine) & Trim(drr1("Phone") & "")
                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
                End If

                PrintLine = Trim(drr1("GstNos") & "")
                If Trim(drr1("GstNos") & "") <> "" Then
                    PrintLine = "GSTIN : " & Trim(drr1("GstNos") & "")
                End If

                If Trim(PrintLine) <> "" And Trim(drr1("PanNo") & "") <> "" Then
                    PrintLine = PrintLine & ", "
                End If
                If Trim(drr1("PanNo") & "") <> "" Then
                    PrintLine = PrintLine & "PAN NO : " & Trim(drr1("PanNo") & "")

                End If

                If Trim(PrintLine) <> "" Then
                    LineCnt = LineCnt + 1
                    rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 475, 20)
                    e.Graphics.DrawString(PrintLine, Tmppf3, System.Drawing.Brushes.Black, rec1, sfa)
                End If
            Else
                ' No customer: adds four lines, giving 6, which the minimum below then raises to
                ' 7.
                LineCnt = LineCnt + 4
            End If
            drr1.Close()
            If LineCnt < 7 Then
                LineCnt = 7
            End If
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + (StCol + 10), 760, LineCnt * rowcnt + StCol + 10)
            LineCnt = LineCnt + 1
            ' The heading is the upper-cased EntryPoint of the first Collection row for the
            ' receipt key.
            drr = SKDATA("Select * from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
            If drr.Read Then
                PrintLine = UCase(Trim(drr("EntryPoint") & ""))
            Else
                ' With no Collection row the heading reads TRANSFER.
                PrintLine = "TRANSFER"
            End If
            drr.Close()
            rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 525, 40)
            ' Drawn centred in 16-point bold across 525 units; the next rule comes two lines
            ' lower.
            e.Graphics.DrawString(PrintLine, Tmppf7, System.Drawing.Brushes.Black, rec1, sfa0)
            LineCnt = LineCnt + 2
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + (StCol), 760, LineCnt * rowcnt + StCol)
        End If
        ' Both layouts share the code from here. Draws use LineCnt * rowcnt, and the second copy
        ' is added only for the four listed codes.
        Dim Discount As Double = 0
        Dim AmountReceived As Double = 0
        Dim Total As Double
        Dim TotalAmount As Double
        Dim PaymentDetails As String = ""
        Dim MemoNo As String = ""
        Dim MemoAmount As Double
        Dim PaymentFlag As Char
        'Payment Detail
        drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='R'", TranCon)

        ' Payment mode is found by trying Collection flags in a fixed order: R gives CARD, Q
        ' CHEQUE and O ONLINE, then CH and WO, then any row, and finally cash. For single-row
        ' modes only the first row is read, and its ChqNo becomes MemoNo.
        If drr.Read Then
            PaymentMode = "CARD"
            MemoNo = Trim(drr("ChqNo") & "")
            ' Details are the account name from the customer table followed by the row's remarks.
            PaymentDetails = Trim(drr("AcName") & "") & " " & Trim(drr("Remarks") & "")
        Else
            ' Each miss closes the reader before the next query reassigns drr.
            drr.Close()
            drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='Q'", TranCon)
            If drr.Read Then
                PaymentMode = "CHEQUE"
                MemoNo = Trim(drr("ChqNo") & "")
                PaymentDetails = Trim(drr("AcName") & "") & " " & Trim(drr("Remarks") & "")
            Else
                drr.Close()
                drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='O'", TranCon)
                If drr.Read Then
                    PaymentMode = "ONLINE"
                    MemoNo = Trim(drr("ChqNo") & "")
                    PaymentDetails = Trim(drr("AcName") & "") & " " & Trim(drr("Remarks") & "")
                Else
                    drr.Close()
                    ' Chit payments may span several rows. Every SavNo is gathered into a
                    ' comma-separated MemoNo, while PaymentDetails keeps only the last row's
                    ' remarks.
                    drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='CH'", TranCon)
                    ' reccount is not local to this method; it is reset before each counting loop.
                    reccount = 0
                    While drr.Read
                        PaymentMode = "CHIT"
                        If Trim(MemoNo) <> "" Then
                            MemoNo = MemoNo & ","
                        End If
                        MemoNo = MemoNo & Trim(drr("SavNo") & "")
                        PaymentDetails = Trim(drr("Remarks") & "")
                        reccount = reccount + 1
                    End While
                    drr.Close()
                    ' If any chit row exists, the details become the number list followed by those
                    ' remarks, and the jump to ProcessCash skips the remaining checks.
                    If PaymentMode = "CHIT" Then
                        PaymentDetails = MemoNo & " " & PaymentDetails
                        If reccount > 0 Then
                            GoTo ProcessCash
                        End If
                    End If
                    ' Worn-out rows work like chits but gather ChqNo, and the details are prefixed
                    ' with "Bill No : ".
                    drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' and isnull(Flag,'')='WO'", TranCon)
                    reccount = 0
                    While drr.Read
                        PaymentMode = "WORN OUT"
                        If Trim(MemoNo) <> "" Then
                            MemoNo = MemoNo & ","
                        End If
                        MemoNo = MemoNo & Trim(drr("ChqNo") & "")
                        PaymentDetails = Trim(drr("Remarks") & "")
                        reccount = reccount + 1
                    End While
                    drr.Close()
                    If PaymentMode = "WORN OUT" Then
                        PaymentDetails = "Bill No : " & MemoNo & " " & PaymentDetails
                        If reccount > 0 Then
                            GoTo ProcessCash
                        End If
                    End If
                    ' Any other Collection row for the key makes the mode TRANSFER. The first
                    ' row's remarks are drawn at once as an 8-point line above the amount.
                    drr = SKDATA("Select (Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=S.CusCode) AcName,* from Collection S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "'", TranCon)
                    If drr.Read Then
                        LineCnt = LineCnt + 1
                        PaymentMode = "TRANSFER"
                        PrintLine = Trim(drr("Remarks") & "")
                        rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 675, 20)
                        e.Graphics.DrawString(PrintLine, Tmpf1, System.Drawing.Brushes.Black, rec1, sfa)
                    Else
                        drr.Close()
                        ' With no Collection row at all the receipt is treated as cash.
                        PaymentMode = "CASH RECEIVED"
                    End If
                End If
            End If
        End If
' Reached by falling through the chain or by the jumps from the chit and worn-out cases; this
' Close covers the branches that left drr open.
ProcessCash:
        drr.Close()
        ' Totals start at zero before the amount query fills them.
        PrintLine = "Receipt"
        MemoAmount = 0
        reccount = 0
        TotalAmount = 0
        Total = 0
        MemoAmount = 0

        ' Amount is the signed sum of the Outstanding rows for this receipt: R rows are added
        ' and all other rows are subtracted. Discount is the same signed sum over Collection
        ' rows flagged LS. With no GROUP BY, one row always comes back. When nothing matches,
        ' Amount is NULL and the entry is refused as invalid.
        drr = SKDATA("Select sum(case when reciss='R' then amount else -amount end) Amount,(Select sum(case when reciss='R' then amount else -amount end) from Collection where flag='LS' and refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' ) Discount  from Outstanding S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        ' A NULL Amount means no Outstanding row matched the key, which leads to the Invalid Entry
        ' path.
        If drr.Read AndAlso Not drr("Amount") Is DBNull.Value Then
            ' AmountReceived is the outstanding sum plus the discount sum; for example, Amount
            ' 1000 and Discount 50 print as Rs. 1050.00. A NULL Discount becomes "" and Val turns
            ' it into 0.
            PrintLine = Val(drr("Amount") & "") + Val(drr("Discount") & "")
            ' MemoAmount keeps the discount alone for the Discount and Received rows at the end.
            MemoAmount = Val(drr("discount") & "")
            AmountReceived = Val(PrintLine)
            PrintLine = "Rs. " & Format(Val(AmountReceived), "0.00")
            LineCnt = LineCnt + 1
            rec1 = New RectangleF(StRow + 5, LineCnt * rowcnt + StCol, 675, 20)
            e.Graphics.DrawString(PrintLine, Tmppf5, System.Drawing.Brushes.Black, rec1, sfa)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(StRow + 5, ((LineCnt + 37) * 15) + (StCol), 675, 20)
                e.Graphics.DrawString(PrintLine, Tmppf5, System.Drawing.Brushes.Black, rec1, sfa)
            End If
            ' The words use the absolute value, so a negative amount prints the same words as its
            ' positive.
            If Val(AmountReceived) >= 0 Then
                PrintLine = SKPer.NoToWord(Val(AmountReceived))
            Else
                PrintLine = SKPer.NoToWord(Val(AmountReceived) * -1)
            End If
            ' The amount in words sits two lines below the figures.
            LineCnt = LineCnt + 2
            rec1 = New RectangleF(StRow + 5, LineCnt * rowcnt + StCol, 675, 20)
            e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(StRow + 5, ((LineCnt + 37) * 15) + (StCol), 675, 20)
                e.Graphics.DrawString(PrintLine, Tmpf2, System.Drawing.Brushes.Black, rec1, sfa)
            End If
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 760, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 760, ((LineCnt + 37) * 15) + StCol)
            End If
            ' Payment row parts: details padded to 43 characters, mode plus memo number to 30, and
            ' the amount right-padded to 13. Each part is drawn in its own rectangle 8 units above
            ' the line's usual y.
            SnArr(0) = LSet(PaymentDetails, 43)
            SnArr(1) = LSet("", 13)
            SnArr(2) = RSet("", 7)
            SnArr(3) = RSet("", 14)
            SnArr(4) = RSet("", 10)
            SnArr(5) = RSet("", 10)
            SnArr(6) = LSet(Trim(PaymentMode) & " " & Trim(MemoNo), 30)
            SnArr(7) = RSet(Format(Val(AmountReceived), "0.00"), 13)
            PrintLine = SnArr(0) & " " & SnArr(6) & " " & SnArr(7)
            LineCnt = LineCnt + 1
            ' Padding is trimmed off the details before drawing, so only the text reaches the
            ' 310-wide left box.
            PrintLine = Trim(SnArr(0))
            rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + (StCol - 8), 310, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(5 + StRow, ((LineCnt + 37) * 15) + (StCol - 8), 310, 20)
                e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
            End If
            ' Mode and memo number are right-aligned in a 310-wide box starting at StRow + 130, so
            ' the text ends at StRow + 440.
            PrintLine = SnArr(6)
            rec1 = New RectangleF(5 + StRow + 125, LineCnt * rowcnt + (StCol - 8), 310, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa1)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(5 + StRow + 125, ((LineCnt + 37) * 15) + (StCol - 8), 310, 20)
                e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa1)
            End If
            ' The amount is right-aligned in a 105-wide box ending at StRow + 545.
            PrintLine = SnArr(7)
            rec1 = New RectangleF(5 + StRow + 435, LineCnt * rowcnt + (StCol - 8), 105, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa1)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(5 + StRow + 435, ((LineCnt + 37) * 15) + (StCol - 8), 105, 20)
                e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa1)
            End If
            ' A rule closes the payment row before the optional note and the bill table.
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 760, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 760, ((LineCnt + 37) * 15) + StCol)
            End If
            ' Only cheque receipts get the realization note.
            If PaymentMode = "CHEQUE" Then
                PrintLine = "Cheques Are Subjected To Realization"
                LineCnt = LineCnt + 1
                rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 675, 20)
                e.Graphics.DrawString(PrintLine, Tmppf2, System.Drawing.Brushes.Black, rec1, sfa)
                If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                    rec1 = New RectangleF(5 + StRow, ((LineCnt + 37) * 15) + (StCol), 675, 20)
                    e.Graphics.DrawString(PrintLine, Tmppf2, System.Drawing.Brushes.Black, rec1, sfa)
                End If
            End If
            ' The bill table uses 9-point Lucida Console, a fixed-pitch font, so the LSet/RSet
            ' padding lines the columns up.
            pfont = New Font("Lucida Console", 9, FontStyle.Regular)

            LineCnt = LineCnt + 1
            PrintLine = "Against Bill Details"
            rec1 = New RectangleF(5 + StRow, LineCnt * rowcnt + StCol, 675, 20)
            e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                rec1 = New RectangleF(5 + StRow, ((LineCnt + 37) * 15) + (StCol), 675, 20)
                e.Graphics.DrawString(PrintLine, Tmpf3, System.Drawing.Brushes.Black, rec1, sfa)
            End If
            ' Header widths are 5 + 14 + 12 + 15 = 46 characters, the same widths each bill row
            ' and total row uses.
            SnArr(0) = LSet("Sno.", 5)
            SnArr(1) = LSet("BillNo", 14)
            SnArr(2) = LSet("Date", 12)
            SnArr(3) = RSet("Amount", 15)
            LineCnt = LineCnt + 1

            ' Table rules stop at x 585, shorter than the 760 rules above.
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 585, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 585, ((LineCnt + 37) * 15) + StCol)
            End If
            LineCnt = LineCnt + 1
            PrintLine = SnArr(0) & SnArr(1) & SnArr(2) & SnArr(3)
            ' Table lines are drawn at a point rather than in a rectangle, so long text is not
            ' clipped.
            e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, ((LineCnt + 37) * 15) + StCol)
            End If
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 585, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 585, ((LineCnt + 37) * 15) + StCol)
            End If
        Else
            ' Nothing in the table is drawn when no Outstanding row matches.
            MsgBox("Invalid Entry")
            drr.Close()
            FileClose(1)
            Exit Sub
        End If
        drr.Close()
        ' Lists every Outstanding row for the receipt key. RecIssNo1 is the RecIssNo of the
        ' earliest non-deleted row with the same BillNo, ordered by Rdate, updated and uptime, and
        ' that number fills the BillNo column.
        drr = SKDATA("Select (Select top 1 RecIssNo from outstanding where isnull(de,'')<>'Y' and billno=S.BillNo order by Rdate,updated,uptime) RecIssNo1,* from Outstanding S where refno=" & Val(RefNo) & " and RecIssNo=" & Val(BillNo) & " and yearcontrol='" & Replace(Trim(EntryReason), "'", "''") & "' and isnull(de,'')<>'Y' and rdate='" & dtPrintDate.ToString("dd/MMM/yyyy") & "' ", TranCon)
        reccount = 0
        While drr.Read
            reccount = reccount + 1
            ' Serial numbers start at 1 and are padded to 5 characters.
            SnArr(0) = LSet(reccount, 5)
            PrintLine = ""
            ' A NULL RecIssNo1, BillDate or Amount prints as blank, and a blank Amount counts as 0
            ' in the total.
            If Not drr("RecIssNo1") Is DBNull.Value Then
                PrintLine = drr("RecIssNo1") & ""
            End If
            SnArr(1) = LSet(Trim(PrintLine), 14)
            PrintLine = ""
            If Not drr("BillDate") Is DBNull.Value Then
                PrintLine = Format(drr("BillDate"), "dd/MMM/yyyy")
            End If
            SnArr(2) = LSet(Trim(PrintLine), 12)
            PrintLine = ""
            If Not drr("Amount") Is DBNull.Value Then
                PrintLine = drr("Amount") & ""
            End If
            ' R rows count as positive and any other RecIss value as negative. This is the same
            ' sign rule as the Amount sum above, so TotalAmount matches that Amount.
            If UCase(Trim(drr("RecIss") & "")) = "R" Then
            Else
                PrintLine = Val(PrintLine) * -1
            End If
            ' The amount is right-aligned in 15 characters with two decimals; for example, 250.5
            ' becomes nine spaces followed by 250.50.
            SnArr(3) = RSet(Format(Val(PrintLine), "0.00"), 15)
            TotalAmount = TotalAmount + Val(PrintLine)
            PrintLine = ""
            LineCnt = LineCnt + 1
            PrintLine = SnArr(0) & SnArr(1) & SnArr(2) & SnArr(3)
            e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, ((LineCnt + 37) * 15) + StCol)
            End If
        End While
        ' A rule closes the row list before the Total line.
        LineCnt = LineCnt + 1
        e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 585, LineCnt * rowcnt + StCol)
        If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 585, ((LineCnt + 37) * 15) + StCol)
        End If
        ' The Total row shows the signed sum from the loop, or 0.00 when the loop read no rows.
        SnArr(0) = LSet("", 5)
        SnArr(1) = LSet("Total", 14)
        SnArr(2) = LSet("", 12)
        SnArr(3) = RSet(Format(Val(TotalAmount), "0.00"), 15)
        PrintLine = ""
        LineCnt = LineCnt + 1
        PrintLine = SnArr(0) & SnArr(1) & SnArr(2) & SnArr(3)
        e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, LineCnt * rowcnt + StCol)
        If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
            e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, ((LineCnt + 37) * 15) + StCol)
        End If
        ' Discount and Received rows appear only when the LS discount is non-zero.
        If Val(MemoAmount) <> 0 Then
            SnArr(0) = LSet("", 5)
            SnArr(1) = LSet("Discount", 14)
            SnArr(2) = LSet("", 12)
            SnArr(3) = RSet(Format(Val(MemoAmount), "0.00"), 15)
            PrintLine = ""
            LineCnt = LineCnt + 1
            PrintLine = SnArr(0) & SnArr(1) & SnArr(2) & SnArr(3)
            e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, ((LineCnt + 37) * 15) + StCol)
            End If
            LineCnt = LineCnt + 1
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 585, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 585, ((LineCnt + 37) * 15) + StCol)
            End If
            SnArr(0) = LSet("", 5)
            SnArr(1) = LSet("Received", 14)
            SnArr(2) = LSet("", 12)
            ' Received adds the discount to the total; for example, Total 1000.00 and Discount
            ' 50.00 give 1050.00, the same figure printed as the amount at the top.
            SnArr(3) = RSet(Format(Val(TotalAmount) + Val(MemoAmount), "0.00"), 15)
            PrintLine = ""
            LineCnt = LineCnt + 1
            PrintLine = SnArr(0) & SnArr(1) & SnArr(2) & SnArr(3)
            e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, LineCnt * rowcnt + StCol)
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(PrintLine, pfont, System.Drawing.Brushes.Black, 5 + StRow, ((LineCnt + 37) * 15) + StCol)
            End If
        End If
        ' The final rule closes the table in each copy.
        LineCnt = LineCnt + 1
        e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, LineCnt * rowcnt + StCol, 585, LineCnt * rowcnt + StCol)
        If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
            e.Graphics.DrawLine(Pens.Gray, StRow + 10 + -27, ((LineCnt + 37) * 15) + (StCol), 585, ((LineCnt + 37) * 15) + StCol)
        End If
        ' The receipt is a single page, so the print job ends after this call.
        e.HasMorePages = False
    End Sub

End Class
