' Draws one page of a repair smith issue slip each time the PrintPage event fires. It reads the
' sale grid DataSalView, the payment grid DataColl, the Customer table through SKDATA on MainCon
' and the Outstanding table on TranCon. For five company codes it prints only values at fixed
' positions, lists advances and stops after one page. Otherwise it draws a shop header chosen by
' compcode, the issue block and the customer block, then one of three bodies: a receipt slip, a
' per-item detail layout or a fixed-width column listing, followed by an exchange section when
' PURCHASE is True and then payment rows. State held outside the method carries across page calls:
' StartLine marks the next grid row, PURCHASE is cleared once the exchange section is drawn, and
' the running sums feed the totals and the balance row.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

#Region "PRINT"
    ''' <summary>
    ''' PrintPage handler for SKPrint. Each call draws one page. Setting e.HasMorePages to True
    ''' makes the print job call it again, and every call starts from the top, so the shop header
    ''' and customer block are drawn again on each page. The item listing resumes from the
    ''' form-level StartLine, so StartLine must point at the next unprinted grid row whenever a page
    ''' ends.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' Prt is the scratch string for each piece of text. Most blocks assign it fresh, build the
        ' text, draw it and leave it for the next block to overwrite.
        Dim Prt As String = ""
        ' These locals steer the branches below. LastCusName "C", "WT" or "SR" picks the detail
        ' layout, Vchtype "EQ" switches to estimate titles and drops the tax rows, Prn10 "ADVANCE
        ' RECEIPT" picks the receipt slip, CusScode is the order number matched in the Outstanding
        ' query and PurAmount feeds the Approximate Value row.
        Dim LastCusName As String = ""
        Dim Vchtype As String = ""
        Dim Prn10 As String = ""
        Dim CusScode As String = ""
        Dim PurAmount As Double = 0
        Dim CasAmount As Boolean = False
        Dim LeftMargin As Integer
        ' Every y is a row number times a row height plus TopMargin. With 15-unit rows, row 10
        ' lands at 10 * 15 + 30 = 180; with 20-unit rows, row 6 lands at 150.
        Dim TopMargin As Integer = 30
        ' Pt is the base x that every box is offset from. Pt + 5 = 65 is the left column, Pt + 490
        ' = 550 is the issue labels, and Pt + 5 + 435 = 500 is the detail labels. The
        ' right-aligned value boxes start at Pt + 5 + 585 = 650 and are 105 wide, so figures end
        ' at 755.
        Dim Pt As Integer = 60

        Dim I As Integer = 0
        ' Three StringFormats serve the boxed DrawString calls. SF draws text from the left edge
        ' of its box, SFR pushes it to the right edge for figures, and SFC centres it for the shop
        ' header.
        Dim SF As New Drawing.StringFormat
        SF.Alignment = StringAlignment.Near
        ' LineLimit lays out only whole lines that fit the rectangle, so text taller than its box
        ' is left out rather than drawn half-cut. SF, SFR and SFC differ only in near, far and
        ' centre alignment.
        SF.FormatFlags = StringFormatFlags.LineLimit
        Dim SFR As New Drawing.StringFormat
        SFR.Alignment = StringAlignment.Far
        SFR.FormatFlags = StringFormatFlags.LineLimit
        Dim SFC As New Drawing.StringFormat
        SFC.Alignment = StringAlignment.Center
        SFC.FormatFlags = StringFormatFlags.LineLimit


        ' Rect is reassigned before every boxed DrawString. Its width decides where SFR
        ' right-aligns and SFC centres, and its height, with LineLimit, decides how many lines
        ' fit.
        Dim Rect As New RectangleF(80, 0, 150, 15)
        Dim P1 As New Pen(Drawing.Color.Black, 1)
        ' All the BebasNeue-Bold fonts are built on every page call. If that family is not
        ' installed, GDI+ substitutes a default face, which can change the widths of the
        ' proportional text. The space-padded columns use the Lucida Console f12n instead.
        Dim f6 As New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim f6B As New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim f8 As New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim f8B As New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim f9 As New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim f9B As New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim f10 As New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim f10B As New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim f11 As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim f11B As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim f12 As New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim f12B As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim f14 As New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim f14B As New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        ' f18 is 16-point bold Times New Roman, used for the shop name and the slip titles.
        Dim f18 As New Font("Times New Roman", 16, FontStyle.Bold)
        ' f12n is replaced many times with Lucida Console at other sizes and styles. The
        ' monospaced face is what keeps the space-padded columns aligned.
        Dim f12n As New Font("Lucida Console", 10, FontStyle.Bold)
        Dim Brush1 As New SolidBrush(Drawing.Color.Black)
        ' f10u is used only for the underlined Advance Details heading in the fixed-form layout
        ' below.
        Dim f10u As New Font("BebasNeue-Bold", 10, FontStyle.Underline)
        Dim IsShow As Boolean = False
        ' For these company codes only the values are drawn, with no labels or shop header, at
        ' fixed positions. The layout returns after one page and lists no item rows. Example: the
        ' bill number goes at x = 60 + 50 + 100 = 210, y = 9 * 20 + 25 + 7 = 212.
        If UCase(Trim(compcode)) = "SRRD0" Or
           UCase(Trim(compcode)) = "SRRB4" Or
           UCase(Trim(compcode)) = "SRRB5" Or
           UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
            ' In this layout every row is 20 units high. Row 9 is the bill line, where the bill
            ' number, bill date and due date sit side by side at x = 210, 385 and 570.
            I = 9
            Prt = PrnBillNo
            ' TopMargin is 25 in this layout and stays 30 in the general one.
            TopMargin = 25
            Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin + 7, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            Prt = PrnBillDate
            ' The date box starts 175 units right of the bill number box, so a bill number longer
            ' than the 100-unit box cannot run into it. With LineLimit, text that does not fit is
            ' clipped instead.
            Rect = New RectangleF(Pt + 50 + 275, I * 20 + TopMargin + 7, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            ' Appending "" turns Nothing or DBNull into an empty string, so a blank due date
            ' leaves its field empty.
            IsShow = Not Trim(DataSalView("DueDate", 0).Value & "") = ""
            If IsShow Then
                ' Format with "dd/MMM/yyyy" writes the day, a three-letter month and a four-digit
                ' year, separated by slashes. It expects a date value in the grid cell's first
                ' row.
                Prt = Format(DataSalView("DueDate", 0).Value, "dd/MMM/yyyy")
                Rect = New RectangleF(Pt + 50 + 460, I * 20 + TopMargin + 7, 100, 20)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            End If
            I = 23
            ' Val keeps only the leading number of the customer code, so the query text always
            ' gets a number; a blank code becomes 0.
            Dim dr As SqlDataReader = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon)
            Dim cusName As String = ""
            ' When no Customer row matches, the whole customer block is skipped. The advance
            ' heading and rows below are still drawn, because they do not depend on this reader.
            IsShow = dr.Read
            If IsShow Then
                ' Customer lines start at row 33 of 20 units, y = 33 * 20 + 25 = 685. Each
                ' optional line that is present moves the next one down a row, so blank fields
                ' leave no gap.
                I = 33
                ' With a salutation the line reads "Salutation : Name"; without one it is just the
                ' name.
                Prt = IIf(Trim(dr("Salutation") & "") = "", "", Trim(dr("Salutation") & "") & " : ") & dr("Cusname") & ""
                ' The name box is 475 wide and starts at x = 210. Every customer line in this
                ' layout shares that left edge.
                Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 25)
                e.Graphics.DrawString(Prt, f10B, Brushes.Black, Rect, SF)
                f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                Prt = Trim(dr("Cof") & "")
                IsShow = (Not Trim(Prt) = "")
                If IsShow Then
                    I = I + 1
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                End If
                Prt = ""
                Prt = Trim(dr("DoorNo") & "")
                ' The separator goes in only when both parts are non-empty. DoorNo "12" and Add1
                ' "Main Road" give "12, Main Road"; DoorNo alone gives "12".
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("Add1") & "") = "")
                ' Unlike the Add2 and Area lines, Prt is not trimmed before Add1 is appended, so
                ' the space after the comma survives: "12" and "Main Road" give "12, Main Road".
                If IsShow Then Prt = Prt & ", "
                Prt = Prt & Trim(dr("Add1") & "")
                IsShow = (Not Trim(Prt) = "")
                If IsShow Then
                    I = I + 1
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                End If
                Prt = Trim(dr("Add2") & "")
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("add3") & "") = "")
                If IsShow Then Prt = Prt & ", "
                ' Trim(Prt) strips the space that the line above put after the comma, so Add2 "A"
                ' and add3 "B" join as "A,B". Add2 alone gives "A", and add3 alone gives "B".
                Prt = Trim(Prt) & Trim(dr("add3") & "")
                IsShow = (Not Trim(Prt) = "")
                If IsShow Then
                    I = I + 1
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                End If
                Prt = ""
                Prt = Trim(dr("Area") & "")
                ' Builds "Area, City-Pincode" with each joiner only between two non-empty parts.
                ' Example: "North, Town-123456"; City and Pincode alone give "Town-123456".
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("City") & "") = "")
                If IsShow Then Prt = Prt & ", "
                ' Trim(Prt) drops the space after the comma before City is appended, so Area
                ' "North" and City "Town" join as "North,Town". With a Pincode the line becomes
                ' "North,Town-123456".
                Prt = Trim(Prt) & Trim(dr("City") & "")
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("Pincode") & "") = "")
                If IsShow Then Prt = Prt & "-"
                Prt = Trim(Prt) & Trim(dr("Pincode") & "")
                ' The line is drawn only when at least one of Area, City and Pincode is non-empty.
                IsShow = (Not Trim(Prt) = "" And Not Trim(Prt) = "-")
                If IsShow Then
                    I = I + 1
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                End If
                Prt = Trim(dr("GstNos") & "")
                IsShow = (Not Trim(dr("GstNos") & "") = "")
                ' GstNos becomes "GSTIN : " plus the number; a blank GstNos leaves Prt empty so
                ' the PAN test below starts from nothing.
                If IsShow Then Prt = "GSTIN : " & Trim(dr("GstNos") & "")
                ' GSTIN and PAN share one line joined by ", ". With only a PAN the line is "PAN NO
                ' : ..." with no leading comma.
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("PanNo") & "") = "")
                If IsShow Then Prt = Prt & ", "
                IsShow = (Not Trim(dr("PanNo") & "") = "")
                If IsShow Then
                    ' With both present the line reads "GSTIN : x, PAN NO : y" in bold f10B, one
                    ' row below the last address line.
                    Prt = Prt & "PAN NO : " & Trim(dr("PanNo") & "")
                End If
                IsShow = (Not Trim(Prt) = "")
                If IsShow Then
                    I = I + 1
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    ' This bold line uses the next free row, so blank address lines move it up
                    ' instead of leaving gaps.
                    e.Graphics.DrawString(Prt, f10B, Brushes.Black, Rect, SF)
                End If

                Prt = Trim(dr("Cell") & "")
                IsShow = (Not Trim(Prt) = "" And Not Trim(dr("Phone") & "") = "")
                If IsShow Then Prt = Prt & ", "
                Prt = Trim(Prt) & Trim(dr("Phone") & "")
                IsShow = Not Trim(Prt) = ""
                If IsShow Then
                    ' The phone line goes at the fixed row 39 (y = 39 * 20 + 25 = 805), not after
                    ' the last address line.
                    I = 39
                    Rect = New RectangleF(Pt + 50 + 100, I * 20 + TopMargin, 475, 20)
                    ' The phone line uses the regular f10 face. Cell "98" and Phone "44" print as
                    ' "98,44": the space after the comma is trimmed before Phone is appended.
                    e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
                End If
            End If

            'Advance Details
            Prt = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
            ' Same query as the general layout: receipts positive, other rows negative, grouped by
            ' receipt number, date and rate, oldest first. Quotes in the order number are doubled
            ' inside the literal.
            Prt = Prt & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(CusScode), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            ' dr now points at the Outstanding reader. The customer reader above is no longer read
            ' after this line.
            dr = SKDATA(Prt, TranCon)
            Dim TotAmount As Double = 0
            Dim TotWeight As Double = 0
            ' r is a counter held outside this method. It is reset here and stepped once per
            ' advance row read.
            r = 0
            ' The heading sits at row 23 of 20 units: y = 23 * 20 + 25 = 485.
            I = 23
            Prt = "Advance Details :"
            ' The heading box starts at x = 125, left of the customer lines at 210, because the
            ' advance rows below use the same left edge.
            Rect = New RectangleF(Pt + 5 + 60, I * 20 + TopMargin, 475, 25)
            ' SRRE0 enters this layout but is not in this list, so it gets the bold heading
            ' instead of the underlined one.
            If UCase(Trim(compcode)) = "SRRD0" Or
               UCase(Trim(compcode)) = "SRRB4" Or
               UCase(Trim(compcode)) = "SRRB5" Or
               UCase(Trim(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(Prt, f10u, Brushes.Black, Rect, SF)
            Else
                e.Graphics.DrawString(Prt, f10B, Brushes.Black, Rect, SF)
            End If
            I = 0
            Do While dr.Read
                r = r + 1
                If LastCusName = "C" Then
                    I = I + 1
                    ' The amount is formatted with "0", so it is rounded to a whole number: Amt
                    ' 4999.6 prints 5000. The date uses dots as separators here, not the slashes
                    ' of the general layout.
                    Prt = Format(dr("Rdate"), "dd.MM.yyyy") & " / " & Trim(dr("RecIssNo") & "") & " - " & Format(Val(dr("Amt") & ""), "0")
                    ' The y offset 465 sits one row above the heading, so the first advance row (I
                    ' = 1) is at 465 + 15 + 25 = 505, 20 units below the heading at 485, and each
                    ' later row is 15 lower.
                    Rect = New RectangleF(Pt + 5 + 60, 465 + I * 15 + TopMargin, 600, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                Else
                    I = I + 1
                    ' A non-zero net weight adds the rate with two decimals and the weight with
                    ' three, plus " gm". Rows whose weights net to zero print only the date,
                    ' receipt number and amount.
                    If Not Val(dr("Wt") & "") = 0 Then
                        Prt = Format(dr("Rdate"), "dd.MM.yyyy") & " / " & Trim(dr("RecIssNo") & "") & " - " & Format(Val(dr("Amt") & ""), "0") & " / " & Format(Val(dr("Rate") & ""), "0.00") & " / " & Format(Val(dr("Wt") & ""), "0.000") & " gm"
                        Rect = New RectangleF(Pt + 5 + 60, 465 + I * 15 + TopMargin, 600, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    Else
                        Prt = Format(dr("Rdate"), "dd.MM.yyyy") & " / " & Trim(dr("RecIssNo") & "") & " - " & Format(Val(dr("Amt") & ""), "0")
                        Rect = New RectangleF(Pt + 5 + 60, 465 + I * 15 + TopMargin, 600, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    End If
                End If
                ' The running sums are Val of the cell text, so a null Amt or Wt counts as 0.
                TotAmount = Val(TotAmount) + Val(dr("Amt") & "")
                TotWeight = Val(TotWeight) + Val(dr("wt") & "")
            Loop
            ' This layout always ends after one page; Exit Sub skips everything below.
            e.HasMorePages = False
            Exit Sub
        Else : If UCase(Trim(compcode)) = "SRRA7" Then
                Prt = "SAMPLE ORNAMENTS"
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(Prt, f18, Brushes.Black, Rect, SFC)
                ' The name takes two 15-unit rows because the 16-point face is taller than one
                ' row.
                I = I + 2
                Prt = "1, EXAMPLE LANE, SAMPLE TOWN - 600 001."
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)

                I = I + 1
                Prt = "PH : 00000 00001, 00000 00002"
                ' The extra +5 and +10 on the next lines add a little space below the larger name
                ' line without changing I.
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 5, 675, 40)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)

                I = I + 1
                Prt = "GSTIN : 00AAAAA0000A1Z1"
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 10, 675, 40)
                e.Graphics.DrawString(Prt, f12, Brushes.Black, Rect, SFC)
                I = I + 2
                ' The grey rule runs from x = 33 to 760, the width every full rule on the page
                ' uses. Here I = 6 gives y = 6 * 15 + 30 + 10 = 130.
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
            Else : If UCase(Trim(compcode)) = "SRRB8" Then
                    Prt = "DEMO BULLION HOUSE"
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                    e.Graphics.DrawString(Prt, f18, Brushes.Black, Rect, SFC)
                    I = I + 2
                    Prt = "Regd. Office : 2/2, Demo Plaza, Test Lane, Sample Town - 600 002."
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                    e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)
                    I = I + 1
                    Prt = "Showroom : Demo Colony, Test Main Lane, Sample Town - 600 003."
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                    e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)
                    I = I + 1
                    Prt = "CELL : 00000 00003"
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 5, 675, 40)
                    e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)

                    I = I + 1
                    Prt = "GSTIN : 00BBBBB0000B1Z2"
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 10, 675, 40)
                    e.Graphics.DrawString(Prt, f12, Brushes.Black, Rect, SFC)
                    I = I + 2
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                Else : If UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Then
                        Prt = "Example Merchants"
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                        e.Graphics.DrawString(Prt, f18, Brushes.Black, Rect, SFC)
                        I = I + 2
                        Prt = "3/3, Sample Colony,"
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                        e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)
                        I = I + 1
                        Prt = "Sample Town - 600 004."
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                        e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)
                        I = I + 1
                        Prt = "CELL : +91-00000-00004"
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 5, 675, 40)
                        e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SFC)

                        I = I + 1
                        Prt = "GSTIN : 00CCCCC0000C1Z3"
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin + 10, 675, 40)
                        e.Graphics.DrawString(Prt, f12, Brushes.Black, Rect, SFC)
                        I = I + 2
                        e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                    End If
                End If
            End If
        End If

        I = 6
        I = I + 4

        ' The receipt slip prints the bill number and date in monospace at x = 70 instead of the
        ' boxed issue block on the right.
        If Prn10 = "ADVANCE RECEIPT" Then
            Prt = "BillNo      : " & PrnBillNo
            ' "BillNo      : " and "Bill Date   : " are padded to the same length, so the colons
            ' line up in the monospaced face.
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 10, I * 15 + TopMargin)
            I = I + 1
            Prt = "Bill Date   : " & PrnBillDate
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 10, I * 15 + TopMargin)
            I = I + 1
            I = I + 1
            I = 6
        Else
            ' The issue block on the right starts at row 6 of 20 units, y = 6 * 20 + 30 = 150. For
            ' SRRB8, SRRC7, SRRD4 and SRRC9 it starts one row lower, at 170.
            I = 2
            I = I + 4
            IsShow = UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9"
            If IsShow Then
                I = I + 1
            End If

            ' Label, colon and value are three boxes at x = 550, 650 and 660, so the colons line
            ' up down the block.
            Prt = "ISSUE NO"
            ' The label box is 100 wide, so a label longer than about 100 units at 10 points is
            ' clipped by LineLimit rather than pushing the colon right.
            Rect = New RectangleF(Pt + 490, I * 20 + TopMargin, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            Prt = ":"
            Rect = New RectangleF(Pt + 490 + 100, I * 20 + TopMargin, 10, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            Prt = PrnBillNo
            ' The value box runs from x = 660 to 760, so long bill numbers are cut at the right
            ' edge of the page area used by the rules.
            Rect = New RectangleF(Pt + 490 + 110, I * 20 + TopMargin, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)

            I = I + 1
            Prt = "ISSUE DATE"
            Rect = New RectangleF(Pt + 490, I * 20 + TopMargin, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            Prt = ":"
            Rect = New RectangleF(Pt + 490 + 100, I * 20 + TopMargin, 10, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            Prt = PrnBillDate
            Rect = New RectangleF(Pt + 490 + 110, I * 20 + TopMargin, 100, 20)
            e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)

            ' The DUE DATE row is added only when the first grid row has a non-blank DueDate.
            ' Otherwise the block ends at ISSUE DATE.
            IsShow = Not (Trim(DataSalView("DueDate", 0).Value & "") = "")
            If IsShow Then
                I = I + 1
                Prt = "DUE DATE"
                Rect = New RectangleF(Pt + 490, I * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
                Prt = ":"
                Rect = New RectangleF(Pt + 490 + 100, I * 20 + TopMargin, 10, 20)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
                Prt = Format(DataSalView("DueDate", 0).Value, "dd/MMM/yyyy")
                Rect = New RectangleF(Pt + 490 + 110, I * 20 + TopMargin, 100, 20)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            End If

            I = 6

        End If
        ' The customer block on the left starts on the same row as the issue block: 2 + 4 = 6, or
        ' 7 for the same four codes, at x = 65.
        I = 2
        IsShow = UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9"
        If IsShow Then
            I = I + 1
        End If
        ' The customer is read again with a new reader, dr1. The code is passed through Val, so a
        ' non-numeric code becomes 0.
        Dim dr1 As SqlDataReader = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), MainCon)
        Dim cusName1 As String = ""
        IsShow = dr1.Read
        If IsShow Then
            I = I + 4
            ' Here a missing salutation prints as "Mr/Ms".
            Prt = IIf(Trim(dr1("Salutation") & "") = "", "Mr/Ms", Trim(dr1("Salutation") & "")) & " : " & dr1("Cusname") & ""
            ' The left column starts at x = 65 and is 475 wide, so it ends at 540, just left of
            ' the issue labels at 550.
            Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 25)
            e.Graphics.DrawString(Prt, f10B, Brushes.Black, Rect, SF)
            f12n = New Font("Lucida Console", 9, FontStyle.Bold)
            Prt = Trim(dr1("Cof") & "")
            IsShow = Not Trim(Prt) = ""
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
            End If
            Prt = ""
            ' DoorNo and Add1 keep their ", " joiner with its space, as Prt is not trimmed before
            ' Add1 is appended.
            Prt = Trim(dr1("DoorNo") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("Add1") & "") = "")
            If IsShow Then Prt = Prt & ", "
            Prt = Prt & Trim(dr1("Add1") & "")
            IsShow = (Not Trim(Prt) = "")
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
            End If
            Prt = Trim(dr1("Add2") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("add3") & "") = "")
            If IsShow Then Prt = Prt & ", "
            ' The Trim here removes the space after the comma, so Add2 and add3 join as "A,B".
            Prt = Trim(Prt) & Trim(dr1("add3") & "")
            IsShow = (Not Trim(Prt) = "")
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
            End If
            Prt = ""
            Prt = Trim(dr1("Area") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("City") & "") = "")
            If IsShow Then Prt = Prt & ", "
            ' As in the fixed-form layout, Area and City join without a space ("North,Town"), and
            ' Pincode follows after "-".
            Prt = Trim(Prt) & Trim(dr1("City") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("Pincode") & "") = "")
            If IsShow Then Prt = Prt & "-"
            Prt = Trim(Prt) & Trim(dr1("Pincode") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(Prt) = "-")
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
            End If

            ' In this block the phone line follows the address directly and comes before the GSTIN
            ' and PAN line. The fixed-form layout puts phone at a fixed row instead.
            Prt = Trim(dr1("Cell") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("Phone") & "") = "")
            If IsShow Then Prt = Prt & ", "
            Prt = Trim(Prt) & Trim(dr1("Phone") & "")
            IsShow = Not Trim(Prt) = ""
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f10, Brushes.Black, Rect, SF)
            End If

            Prt = Trim(dr1("GstNos") & "")
            IsShow = (Not Trim(dr1("GstNos") & "") = "")
            ' The GSTIN and PAN line is built the same way as in the fixed-form layout and drawn
            ' in bold on the next free row.
            If IsShow Then Prt = "GSTIN : " & Trim(dr1("GstNos") & "")
            IsShow = (Not Trim(Prt) = "" And Not Trim(dr1("PanNo") & "") = "")
            If IsShow Then Prt = Prt & ", "
            IsShow = (Not Trim(dr1("PanNo") & "") = "")
            If IsShow Then
                Prt = Prt & "PAN NO : " & Trim(dr1("PanNo") & "")
            End If
            IsShow = (Not Trim(Prt) = "")
            If IsShow Then
                I = I + 1
                Rect = New RectangleF(Pt + 5, I * 20 + TopMargin, 475, 20)
                e.Graphics.DrawString(Prt, f10B, Brushes.Black, Rect, SF)
            End If
        Else
            I = I + 4
        End If

        ' Prn holds the fixed-width pieces of one monospaced row. LSet pads or cuts on the right,
        ' RSet pads on the left and cuts on the right. The pieces are joined with single spaces,
        ' so the widths decide which column each value lands in.
        Dim Prn(10) As String
        ' A short customer block is padded to row 12 so the rule and the item heading below never
        ' rise above it.
        IsShow = I < 12
        If IsShow Then
            I = 12
        End If

        ' From here on rows are 15 units apart. With I = 15 the rule sits at 15 * 15 + 30 + 10 =
        ' 265, and each extra customer row pushes it down 15 units.
        I = I + 1 + 2
        e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + (TopMargin + 10), 710 + 50, I * 15 + TopMargin + 10)
        ' f12n goes back to 9-point bold for the title lines that follow.
        f12n = New Font("Lucida Console", 9, FontStyle.Bold)
        Dim SPprn As Double = 0

        If Prn10 = "ADVANCE RECEIPT" Then
            ' The receipt slip switches to 20-unit rows, so with I = 17 its title sits at y = 17 *
            ' 20 + 30 = 370, centred only by its x offset of 310.
            I = I + 2
            Prt = "ORDER ADVANCE RECEIPT"
            f12n = New Font("Lucida Console", 12, FontStyle.Bold)
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 250, I * 20 + TopMargin)

            f12n = New Font("Lucida Console", 9, FontStyle.Bold)
            I = I + 2
            ' The rules in this slip use y = I * 20 + TopMargin without the +10 offset of the
            ' 15-unit rules.
            e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 20 + TopMargin, 710 + 50, I * 20 + TopMargin)
            I = I + 1

            Prt = "Received with thanks from " & cusName1
            I = I + 1
            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 20 + TopMargin)
            ' PrnTotal is recomputed from DataColl alone: R rows count negative and other rows
            ' positive. R 500 and a non-R 2000 give 1500. The last grid row is left out, as in the
            ' other loops.
            PrnTotal = 0
            With DataColl

                For Row As Integer = 0 To .RowCount - 2
                    If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                        PrnTotal = PrnTotal + (Val(Trim(.Item("Amounts", Row).Value & "")) * -1)
                    Else
                        PrnTotal = PrnTotal + Val(Trim(.Item("Amounts", Row).Value & ""))
                    End If
                Next
            End With
            ' Val of the number and Format "0.00" give, for example, "Rs. 1500.00". A negative net
            ' keeps its minus sign here, while the words below drop it.
            Prt = "Rs. " & Format(Val(PrnTotal), "0.00")
            I = I + 2
            f12n = New Font("Lucida Console", 12, FontStyle.Bold)
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 20 + TopMargin)
            ' NoToWord is given the absolute value, so -1500 and 1500 give the same words.
            If Val(PrnTotal) < 0 Then
                Prt = SKPer.NoToWord(Val(PrnTotal) * -1)
            Else
                Prt = SKPer.NoToWord(Val(PrnTotal))
            End If
            I = I + 2
            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString("(" & Prt & ")", f12n, Brushes.Black, Pt + 5, I * 20 + TopMargin)

            ' CusScode is printed as it stands, with no quoting, next to "Against Order No : ".
            Prt = "Against Order No : " & CusScode
            I = I + 1
            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 20 + TopMargin)
            I = I + 2
            e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 20 + TopMargin, 710 + 50, I * 20 + TopMargin)
            I = I + 1
            With DataColl
                For Row As Integer = 0 To .RowCount - 2
                    ' Each receipt row is 4+1+13+1+7+1+14+1+32+1+13 = 88 characters. Prn(6) is
                    ' left-aligned here with LSet, while the payment rows in the other layouts
                    ' right-align it with RSet.
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 13)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)
                    Prt = Trim(.Item(0, 0).Value & "")
                    Prn(6) = LSet(Trim(.Item("Details", Row).Value & ""), 32)
                    If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                        If UCase(Trim(Prn(6))) = "CASH" Then
                            Prn(6) = LSet("TO PAY", 32)
                            ' R rows print their amount negated with two decimals, so 500 shows as
                            ' -500.00. A non-numeric amount becomes 0.00.
                            Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                        Else
                            If UCase(Trim(Prn(6))) = "ORDER" Then
                                Prn(6) = LSet("ORDER ADVANCE", 32)
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            Else
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            End If
                        End If
                    Else
                        If UCase(Trim(Prn(6))) = "CASH" Then
                            Prn(6) = LSet("CASH RECEIVED", 32)
                        Else
                            If UCase(Trim(Prn(6))) = "ORDER" Then
                                Prn(6) = LSet("ORDER ADVANCE", 32)
                            End If
                        End If
                        ' Non-R amounts print as the raw cell text, right-aligned in 13
                        ' characters, so their decimals follow the grid's formatting, not "0.00".
                        Prn(7) = RSet(Trim(.Item("Amounts", Row).Value & ""), 13)
                    End If
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 20 + TopMargin)
                Next
            End With
            I = I + 2
            e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 20 + TopMargin, 710 + 50, I * 20 + TopMargin)
            ' The receipt slip always ends here on one page. The item listing, exchange section
            ' and advances below are not drawn for it.
            e.HasMorePages = False
            Exit Sub
        End If
        ' Detailed layout for LastCusName "C", "WT" or "SR". Each item gets a block of label and
        ' value rows: labels at x = 500, values right-aligned ending at x = 755.
        If LastCusName = "C" Or LastCusName = "WT" Or LastCusName = "SR" Then

            ' SalesP gates the whole item listing and its totals; with SalesP False only the
            ' exchange or payment sections below are drawn.
            If SalesP = True Then
                If Not UCase(Trim(Vchtype)) = "EQ" Then
                    I = I + 1
                    Prt = "REPAIR SMITH ISSUE(M)"
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                    e.Graphics.DrawString(Prt, f18, Brushes.Black, Rect, SFC)
                Else
                    I = I + 1
                    ' LSet cuts "EstimateNo: " plus the bill number to 20 characters, so bill
                    ' numbers longer than eight characters are cut.
                    Prt = LSet("EstimateNo: " & PrnBillNo, 20)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    Prt = "ESTIMATE"
                    f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                    ' The estimate title switches f12n to 12-point bold. The next line sets it
                    ' back to 9-point for later monospaced text.
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                End If
                f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                I = I + 2
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                I = I + 1
                ' The headings mark three columns: QTY at x = 65, DESCRIPTION at x = 120, and
                ' DETAILS right-aligned to end at x = 755, over the value column.
                Prt = "QTY"
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 50, 20)
                e.Graphics.DrawString(Prt, f9B, Brushes.Black, Rect, SF)
                Prt = "DESCRIPTION"
                Rect = New RectangleF(Pt + 5 + 55, I * 15 + TopMargin, 195, 20)
                e.Graphics.DrawString(Prt, f9B, Brushes.Black, Rect, SF)
                Prt = "DETAILS"
                Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                e.Graphics.DrawString(Prt, f9B, Brushes.Black, Rect, SFR)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                Dim Row As Integer = 0
                With DataSalView
                    ' Same bound as the other grid loops: the last grid row is left out.
                    For Row = StartLine To .RowCount - 2

                        ' Only non-R rows with Sno 0 start an item block. Other non-R rows add
                        ' just a DiaStone "D" line, and only when LastCusName is "C".
                        If Not UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            If Val(Trim(.Item("Sno", Row).Value & "")) = 0 Then
                                Prt = Trim(.Item(0, StartLine).Value & "")
                                I = I + 1
                                ' Val of the Pieces text is stored into a string slot, so "2.0"
                                ' prints as "2" and a blank cell prints as "0".
                                Prn(0) = Val(Trim(.Item("Pieces", Row).Value & ""))
                                Prt = Prn(0)
                                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 50, 20)
                                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                Prn(1) = Trim(.Item("ItemName", Row).Value & "")
                                Prt = Prn(1)
                                ' The item name box is 380 wide, from x = 120 to 500, so a long
                                ' name is clipped before it reaches the Weight label.
                                Rect = New RectangleF(Pt + 5 + 55, I * 15 + TopMargin, 380, 20)
                                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                Prt = "Weight"
                                Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                ' Weight prints as the stored cell text. The wastage sum below
                                ' re-parses it with Val.
                                Prn(6) = Trim(.Item("Weight", Row).Value & "")
                                Prt = Prn(6)
                                Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                Prt = ""
                                If Not Trim(.Item("Remarks", Row).Value & "") = "" Then
                                    Prt = Trim(.Item("Remarks", Row).Value & "")
                                    ' The remarks box is 60 units tall, about four 15-unit rows,
                                    ' starting one row below the item line. With LastCusName "C"
                                    ' the Wastage, Rate and charge rows that follow are drawn from
                                    ' x = 500, beside the remarks, so the two do not collide even
                                    ' though no rows are reserved.
                                    Rect = New RectangleF(Pt + 5 + 55, ((I + 1) * 15) + TopMargin, 380, 60)
                                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                    ' Two rows are kept for the remarks box except when
                                    ' LastCusName is "C".
                                    If Not LastCusName = "C" Then
                                        I = I + 2
                                    End If
                                End If
                                If LastCusName = "C" Then
                                    Prn(4) = RSet(Trim(.Item("Wastage", Row).Value & ""), 10)
                                    ' Wastage and the weight plus wastage appear only when wastage
                                    ' is non-zero. Example: 10.500 + 0.800 prints 11.300.
                                    If Not Val(Trim(Prn(4))) = 0 Then
                                        I = I + 1
                                        Prt = "Wastage"
                                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                                        Prt = Prn(4)
                                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)

                                        I = I + 1
                                        ' This short rule runs only over the value column, from x
                                        ' = 650 to 760, marking the sum drawn on the same row
                                        ' below it.
                                        e.Graphics.DrawLine(Pens.Gray, Pt + 5 + (585), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                                        ' Both parts go through Val, so a blank Wastage would
                                        ' count as 0. This sum is drawn only when the wastage is
                                        ' non-zero.
                                        Prt = Format(Val(Prn(6)) + Val(Prn(4)), "0.000")
                                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                    End If


                                    I = I + 1
                                    Prt = "Rate"
                                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                    ' Rate prints as the stored text on its own row, present for
                                    ' every item in this layout.
                                    Prt = Trim(.Item("Rate", Row).Value & "")
                                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                    Prt = ""
                                    ' A charge row appears only when MakCharge is non-zero. Its
                                    ' label falls back to just "MC " when all four basis columns
                                    ' are zero.
                                    If Not Val(.Item("MakCharge", Row).Value & "") = 0 Then
                                        I = I + 1
                                        Prt = "MC "
                                        ' The first non-zero of MCPCS, MCGM, MCFIX and MCPER,
                                        ' checked in that order, decides the label. The charge
                                        ' itself comes from MakCharge.
                                        If Not Val(.Item("MCPCS", Row).Value & "") = 0 Then
                                            Prt = Prt & "PER PCS " & Format(Val(.Item("MCPCS", Row).Value & ""), "0.00")
                                        Else : If Not Val(.Item("MCGM", Row).Value & "") = 0 Then
                                                Prt = Prt & "PER GM " & Format(Val(.Item("MCGM", Row).Value & ""), "0.00")
                                            Else : If Not Val(.Item("MCFIX", Row).Value & "") = 0 Then
                                                    Prt = Prt & "FIX " & Format(Val(.Item("MCFIX", Row).Value & ""), "0.00")
                                                Else : If Not Val(.Item("MCPER", Row).Value & "") = 0 Then
                                                        Prt = Prt & Format(Val(.Item("MCPER", Row).Value & ""), "0.00") & " %"
                                                    End If
                                                End If
                                            End If
                                        End If
                                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                                        ' The right-hand figure is the MakCharge cell text, so it
                                        ' need not equal the rate shown in the label times pieces
                                        ' or weight.
                                        Prt = Trim(.Item("MakCharge", Row).Value & "")
                                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                    End If

                                    ' The HM row follows the same pattern as MC: it appears only
                                    ' for a non-zero Hm, and its label depends on the first
                                    ' non-zero basis column.
                                    If Not Val(.Item("Hm", Row).Value & "") = 0 Then
                                        Prt = ""
                                        I = I + 1
                                        If Not Trim(Prt) = "" Then Prt = Prt & "  "
                                        Prt = Prt & "HM "
                                        ' The HM label follows the same order, HMPCS, HMGM, HMFIX
                                        ' then HMPER; the amount comes from Hm.
                                        If Not Val(.Item("HMPCS", Row).Value & "") = 0 Then
                                            Prt = Prt & "PER PCS "
                                            Prt = Prt & Format(Val(.Item("HMPCS", Row).Value & ""), "0.00")
                                        Else : If Not Val(.Item("HMGM", Row).Value & "") = 0 Then
                                                Prt = Prt & "PER GM "
                                                Prt = Prt & Format(Val(.Item("HMGM", Row).Value & ""), "0.00")
                                            Else : If Not Val(.Item("HMFIX", Row).Value & "") = 0 Then
                                                    Prt = Prt & "FIX "
                                                    Prt = Prt & Format(Val(.Item("HMFIX", Row).Value & ""), "0.00")
                                                Else : If Not Val(.Item("HMPER", Row).Value & "") = 0 Then
                                                        Prt = Prt & Format(Val(.Item("HMPER", Row).Value & ""), "0.00") & " %"
                                                    End If
                                                End If
                                            End If
                                        End If
                                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                                        Prt = Trim(.Item("Hm", Row).Value & "")
                                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                    End If
                                    ' The OTHERS row is added only for a non-zero amount. Its
                                    ' label has no basis, and its value is the cell text.
                                    If Not Val(.Item("OTHERS", Row).Value & "") = 0 Then
                                        I = I + 1
                                        Prt = ""
                                        If Not Trim(Prt) = "" Then Prt = Prt & "  "
                                        Prt = Prt & "OTHERS "
                                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                                        Prt = Trim(.Item("Others", Row).Value & "")
                                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                                    End If
                                    I = I + 1

                                    ' This rule over the value column separates the charge rows
                                    ' from the item's Amount, drawn on the same row.
                                    e.Graphics.DrawLine(Pens.Gray, Pt + 5 + (585), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                                    Prt = Prt & "Amount"
                                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                    ' The Amount printed is the cell text. The sum below adds its
                                    ' Val, so a text amount with separators would count only its
                                    ' leading number.
                                    Prt = Trim(.Item("Amount", Row).Value & "")
                                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)

                                    Prn(4) = RSet(Trim(.Item("Rate", Row).Value & ""), 10)
                                    ' Amounts are summed only when LastCusName is "C". The
                                    ' quantities and weights below are summed for every item row.
                                    PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Row).Value & ""))
                                    ' PrnTotal and PrnTax are summed only with the "C" layout
                                    ' here. The CGST, SGST and Order Amount rows below read them.
                                    PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Row).Value & ""))
                                    PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Row).Value & ""))
                                End If
                                ' These sums are held outside this method and only added to here,
                                ' so on a multi-page job they keep adding from one page call to
                                ' the next.
                                PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", Row).Value & ""))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", Row).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", Row).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", Row).Value & ""))
                                Prt = ""
                            Else
                                If LastCusName = "C" Then
                                    If UCase(Trim(.Item("DiaStone", Row).Value & "")) = "D" Then
                                        I = I + 1
                                        ' The line is the item name followed by a space and the
                                        ' amount, in the description column, one row below the
                                        ' last line drawn.
                                        Prn(1) = Trim(.Item("ItemName", Row).Value & "") & " " & Trim(.Item("Amount", Row).Value & "")
                                        Prt = Prn(1)
                                        Rect = New RectangleF(Pt + 5 + 55, I * 15 + TopMargin, 380, 20)
                                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                                    End If
                                End If
                            End If
                            I = I + 1
                        End If

                        StartLine = StartLine + 1
                        ' StartLine is advanced before this test, so a page that ends here resumes
                        ' on the following row and the row just drawn is not repeated. The test
                        ' runs only after a row's extra lines (remarks, wastage, charges) are
                        ' drawn, so a page can go a few rows past 52. At 15 units a row, row 52
                        ' sits at 52 * 15 + 30 = 810.
                        If I > 52 Then
                            e.HasMorePages = True
                            Return
                        End If
                    Next
                End With

                ' Checked again after the listing so the totals block does not start below row 52.
                If I > 52 Then
                    e.HasMorePages = True
                    Return
                End If
                ' The totals block draws a full-width rule 10 units below the current row, then
                ' the quantity sum in the QTY column.
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                I = I + 1
                Prn(0) = Val(PrnSQty)
                Prt = Prn(0)
                Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 50, 20)
                e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                ' The Total row shows PrnAmount, the sum of the Amount cells. It is skipped when
                ' that sum is zero, and the tax-inclusive PrnTotal appears below instead.
                If Not Val(PrnAmount) = 0 Then
                    Prt = "Total"
                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    Prn(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))
                    Prt = Prn(7)
                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                End If
                Prt = ""
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                ' The discount row appears only when PrnDiscount is non-zero. It is labelled at x
                ' = 500 with the figure at the right.
                If Not Val(PrnDiscount) = 0 Then
                    I = I + 1
                    Prt = "Discount"
                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    Prn(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                    Prt = Prn(7)
                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                End If

                ' Estimates ("EQ") skip all tax, round off and total rows, so the block ends at
                ' the discount.
                If Not UCase(Trim(Vchtype)) = "EQ" Then

                    If Not Val(PrnTax) = 0 Then
                        I = I + 1
                        ' Half of PrnTax goes on each of the CGST and SGST rows, and the label is
                        ' fixed text. Example: Tax 300 gives 150.00 twice.
                        Prn(6) = "CGST 1.5 %"
                        Prt = Prn(6)
                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                        ' The IIf guard can only pick "" when PrnTax is zero, which the enclosing
                        ' If already rules out, so both rows print the halves.
                        Prn(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        Prt = Prn(7)
                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        I = I + 1
                        Prn(6) = "SGST 1.5 %"
                        Prt = Prn(6)
                        Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                        Prn(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        Prt = Prn(7)
                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        ' A round off row is added only for a non-zero PrnRndOff, printed with its
                        ' own sign, as it is added in Order Amount.
                        If Not Val(PrnRndOff) = 0 Then
                            I = I + 1
                            Prn(6) = "Round Off"
                            Prt = Prn(6)
                            Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                            Prn(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                            Prt = Prn(7)
                            Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        End If
                        If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                            I = I + 1
                            Prn(6) = "Order Amount"
                            Prt = Prn(6)
                            Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                            ' Order Amount = Total + RndOff - Discount, e.g. 10299.60 + 0.40 - 100
                            ' = 10200.00. The same figure is kept in TotPurchaseAmount.
                            Prn(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                            Prt = Prn(7)
                            Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                            I = I + 1
                            e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                            TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Else
                            ' With neither discount nor round off the tax-inclusive total prints
                            ' as "TOTAL" with no separating rule.
                            I = I + 1
                            Prn(6) = "TOTAL"
                            Prt = Prn(6)
                            Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)

                            ' Both discount and round off are zero on this path, so the figure is
                            ' PrnTotal.
                            Prn(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))
                            Prt = Prn(7)
                            Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                            e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)

                        End If
                    End If
                End If
                ' TotSalesAmount = Total + RndOff + Discount, the figure the balance row starts
                ' from.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

            End If

            ' The sums are cleared so the exchange section totals only its own rows.
            SPprn = 0
            ' PrnDiscount and PrnRndOff are not cleared here. The exchange section clears them
            ' only when SALES is True.
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            ' PURCHASE is a flag held outside this method. The exchange section is drawn only
            ' while it is True, and it is set False at the end of the section.
            If PURCHASE = True Then

                ' With SALES False the slip has no sales part, so the exchange section draws its
                ' own bill number, title and right-aligned date line.
                If SALES = False Then
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    If Not UCase(Trim(Vchtype)) = "EQ" Then
                        ' LSet cuts "BillNo   : " plus the number to 20 characters, and RSet pads
                        ' the date text to 23 so it ends at a fixed column from x = 660.
                        Prt = LSet("BillNo   : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "REPAIR SMITH ISSUE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                    Else
                        Prt = LSet("Estimate No : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "PURCHASE ESTIMATE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 350, I * 15 + TopMargin)
                    End If
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    Prt = RSet("Date : " & PrnBillDate, 23)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 600, I * 15 + TopMargin)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                Else
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    If Not UCase(Trim(Vchtype)) = "EQ" Then
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "EXCHANGE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                    Else
                        Prt = LSet("Estimate No : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "PURCHASE ESTIMATE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 350, I * 15 + TopMargin)
                    End If

                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                End If
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                ' The exchange heading adds "HSN" in the 4-wide slot. Its row is
                ' 7+1+24+1+4+1+14+1+10+1+10+1+13 = 88 characters, the same width as the item rows
                ' below.
                Prn(0) = LSet("Qty", 7)
                Prn(1) = LSet("Description", 24)
                Prn(2) = RSet("HSN", 4)
                Prn(6) = RSet("", 10)
                Prn(3) = RSet("Gross Wt", 14)
                Prn(4) = RSet("Less Wt", 10)
                Prn(5) = RSet("Net Wt", 10)
                Prn(7) = RSet("Amount", 13)
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                ' PrnTax was cleared above, and clearing it again here leaves it holding only the
                ' exchange rows' tax.
                PrnTax = 0

                ' When SALES is True, the discount and round off are cleared so the exchange
                ' totals do not apply them again.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                ' Resetting StartLine to 0 makes the exchange listing scan the grid from its first
                ' row, whatever the sales listing reached. The For bound is fixed at 0 when the
                ' loop starts, and StartLine ends one past the last row scanned.
                StartLine = 0
                With DataSalView
                    ' The loop bound reads StartLine once, as 0, so the whole grid is scanned
                    ' again whatever the sales listing reached. There is no page-break test inside
                    ' this loop.
                    For Row As Integer = StartLine To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then

                            ' The Less Wt column shows Wastage, blank for BillType "SR" rows.
                            ' PrnPLessWt below still adds Wastage for every row.
                            If UCase(Trim(.Item("BillType", Row).Value & "")) = "SR" Then
                                Prn(4) = RSet("", 10)
                            Else
                                Prn(4) = RSet(Trim(.Item("Wastage", Row).Value & ""), 10)
                            End If

                            Prt = Trim(.Item(0, StartLine).Value & "")
                            ' Val of the Pieces text is padded to 7 characters, so a blank cell
                            ' prints "0".
                            Prn(0) = LSet(Val(Trim(.Item("Pieces", Row).Value & "")), 7)
                            ' Metal "G" and "S" rows get fixed descriptions; any other metal
                            ' prints its item name.
                            If UCase(Trim(.Item("Metal", Row).Value & "")) = "G" Then
                                Prn(1) = LSet("WORN OUT GOLD", 24)
                            Else
                                If UCase(Trim(.Item("Metal", Row).Value & "")) = "S" Then
                                    Prn(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    Prn(1) = LSet(Trim(.Item("ItemName", Row).Value & ""), 24)
                                End If
                            End If
                            ' The HSN text is the same fixed value on every exchange row,
                            ' right-aligned in 4 characters under the HSN heading.
                            Prn(2) = RSet("7106", 4)
                            Prn(6) = RSet("", 10)
                            Prn(3) = RSet(Trim(.Item("Weight", Row).Value & ""), 14)
                            Prn(5) = RSet(Trim(.Item("NetWeight", Row).Value & ""), 10)
                            Prn(7) = RSet(Trim(.Item("Amount", Row).Value & ""), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                            ' These sums start from the zeros set above, so the exchange totals
                            ' include only R rows. PrnPQty and the other PrnP sums are held
                            ' outside this method and only added to here.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Row).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Row).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Row).Value & ""))

                            PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", Row).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", Row).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", Row).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", Row).Value & ""))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        End If
                        StartLine = StartLine + 1
                    Next

                End With

                ' Checked after all exchange rows are drawn; past row 40 the totals block waits
                ' for another page.
                If I > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                ' The Less Wt total is the Wastage sum, formatted to three decimals, so SR rows
                ' whose Wastage was printed blank still count in it.
                Prn(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)

                Prt = ""
                ' The TOTAL row uses the same widths as the heading, so each sum ends under its
                ' column: 7 for quantity, then 24, 4, 14, 10, 10 and 13.
                Prn(0) = LSet(Val(PrnPQty), 7)
                Prn(1) = LSet("TOTAL", 24)
                Prn(2) = RSet("", 4)
                Prn(6) = RSet("", 10)
                Prn(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                Prn(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                Prn(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                ' The summary slots are reset to blanks of the widths used by the tax, discount
                ' and total rows: 4, 24, 7, 14, 10 and 10.
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)

                Prn(6) = LSet("", 10)
                If Not Val(PrnTax) = 0 Then
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(3) = LSet("", 21)
                    Prn(4) = RSet("", 1)
                    Prn(5) = RSet("", 1)
                    ' Half of PrnTax on each tax row; the "1.5 %" label does not come from the
                    ' data.
                    Prn(6) = LSet("CGST 1.5 % ", 10)
                    Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    ' This row uses different slots: Prn(3) is 21 wide, Prn(4) and Prn(5) are 1
                    ' wide each, and Prn(2) is still 7 from the reset above. It still adds up to
                    ' 4+1+24+1+7+1+21+1+1+1+1+1+10+1+13 = 88 characters, so the tax amount ends
                    ' under Amount.
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(6), " ", Prn(7))
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    I = I + 1
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(3) = LSet("", 21)
                    Prn(4) = RSet("", 1)
                    Prn(5) = RSet("", 1)
                    Prn(6) = LSet("SGST 1.5 % ", 10)
                    Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(6), " ", Prn(7))
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    ' The Total after the tax rows is PrnTotal, the exchange rows' Total cells,
                    ' with no discount or round off applied.
                    Prn(6) = LSet("Total", 10)
                    Prn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    ' 4+1+24+1+7+1+14+1+10+1+10+1+13 = 88 characters, so Total ends in the same
                    ' column as the tax rows above it.
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                ' Each summary row leaves the first 72 characters blank, so the 10-wide label and
                ' the 13-wide amount take the last 24 of the 88 columns.
                If Not Val(PrnDiscount) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("Discount", 10)
                    Prn(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                If Not Val(PrnRndOff) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("Round Off", 10)
                    ' In the exchange section round off is printed with its sign flipped and then
                    ' subtracted for BillAmount. Total 10000.40 with RndOff 0.40 prints Round Off
                    ' -0.40.
                    Prn(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * (-1), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("BillAmount", 10)
                    ' BillAmount = Total - RndOff - Discount. For Total 10000.40, RndOff 0.40 and
                    ' Discount 100 it is 9900.00. A zero result prints blank.
                    Prn(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                    ' TotPurchaseAmount keeps the BillAmount figure for the balance row, as text
                    ' with two decimals.
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    If Val(TotPurchaseAmount) > 0 Then
                        ' The words drop the sign and round to whole units; LSet keeps them to 74
                        ' characters.
                        Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    Else
                        If Val(TotPurchaseAmount) < 0 Then
                            Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Prn(0) = LSet("", 74)
                        End If
                    End If

                    ' The words row puts the 74-character words first and then the same slots as
                    ' the BillAmount row, so it repeats that label and figure at its right end.
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                Else
                    ' With no discount or round off TotPurchaseAmount is just PrnTotal, since both
                    ' subtracted terms are zero.
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    If Val(TotPurchaseAmount) > 0 Then
                        ' The words drop the sign and round to whole units; LSet keeps them to 74
                        ' characters.
                        Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    Else
                        If Val(TotPurchaseAmount) < 0 Then
                            Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Prn(0) = LSet("", 74)
                        End If
                    End If

                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)

                End If

                ' Payment rows: R amounts are negated and formatted with two decimals, and other
                ' amounts print as stored text. CASH and ORDER get fixed labels.
                With DataColl
                    For Row As Integer = 0 To .RowCount - 2
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 13)
                        Prn(2) = RSet("", 7)
                        Prn(3) = RSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prt = Trim(.Item(0, 0).Value & "")
                        ' RSet right-aligns the Details text in 32 characters, so a label longer
                        ' than 32 is cut.
                        Prn(6) = RSet(Trim(.Item("Details", Row).Value & ""), 32)
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("TO PAY", 32)
                                ' As on the receipt slip, R amounts are negated and shown with two
                                ' decimals, while other amounts stay as their stored text.
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            Else
                                If UCase(Trim(Prn(6))) = "ORDER" Then
                                    Prn(6) = RSet("ORDER ADVANCE", 32)
                                    Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                                Else
                                    Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                                End If
                            End If
                        Else
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("CASH RECEIVED", 32)
                            Else
                                If UCase(Trim(Prn(6))) = "ORDER" Then
                                    Prn(6) = RSet("ORDER ADVANCE", 32)
                                End If
                            End If
                            Prn(7) = RSet(Trim(.Item("Amounts", Row).Value & ""), 13)
                        End If
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6), " ", Prn(7))

                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                    Next
                End With

                ' PURCHASE is cleared once the exchange section has been drawn; later calls skip
                ' it until it is set True again.
                PURCHASE = False
            Else
                ' For these codes a non-zero PurAmount prints as "Approximate Value". Its amount
                ' is drawn separately, right-aligned in a 105-unit box ending at x = 755.
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                    If Not Val(PurAmount) = 0 Then
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 13)
                        Prn(2) = RSet("", 7)
                        Prn(3) = RSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prt = ""
                        Prn(6) = RSet("Approximate Value ", 32)
                        Prn(7) = RSet(Format(Val(PurAmount), "0.00"), 13)
                        ' This row leaves out Prn(7), so the text is 4+1+13+1+7+1+14+1+32 = 74
                        ' characters and the label ends just before the amount's box.
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6))
                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        Prt = Trim(Prn(7))
                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        Prt = ""
                    End If
                End If
                With DataColl
                    ' In this list only "CASH" is relabelled; "ORDER" prints as stored.
                    For Row As Integer = 0 To .RowCount - 2
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 13)
                        Prn(2) = RSet("", 7)
                        Prn(3) = RSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prt = Trim(.Item(0, 0).Value & "")
                        Prn(6) = RSet(Trim(.Item("Details", Row).Value & ""), 32)
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("TO PAY", 32)
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            Else
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Prn(7) = RSet(Trim(.Item("Amounts", Row).Value & ""), 13)
                        End If
                        ' The amount is not part of this fixed-width text either. It is drawn
                        ' alone in the right-aligned box below.
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6))
                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        ' The amount is drawn on its own in the right-aligned box ending at x =
                        ' 755, not as part of the fixed-width text.
                        Prt = Trim(Prn(7))
                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        Prt = ""
                    Next
                End With
            End If

            ' One row per receipt number, date and rate, taken from Outstanding rows not marked de
            ' = 'Y' and limited to bills that carry the order number. Receipts count positive and
            ' all other rows negative, so a receipt of 5000 and an issue of 1000 under the same
            ' key give Amt 4000. Rows come oldest first. Quotes in the order number are doubled so
            ' the value stays inside the SQL string literal.
            Prt = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
            Prt = Prt & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(CusScode), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            ' This reader comes from TranCon. The loop below reads every row and returns early
            ' only on a page break.
            Dim dr As SqlDataReader = SKDATA(Prt, TranCon)
            Dim TotAmount As Double = 0
            Dim TotWeight As Double = 0
            ' r counts the advance rows read on this page call, restarting at zero each time this
            ' section runs.
            r = 0
            Do While dr.Read
                r = r + 1
                ' Checked before each advance row is drawn, so no advance row goes past row 52 on
                ' this page.
                If I > 52 Then
                    e.HasMorePages = True
                    Return
                End If
                If LastCusName = "C" Then
                    I = I + 1

                    Prt = "Advance Date"
                    ' "Advance Date" is right-aligned in a box from x = 120 to 390. The colon sits
                    ' at 390 and the date is right-aligned in a box from 400 to 500, so the three
                    ' pieces read as one label, colon and value.
                    Rect = New RectangleF(Pt + 5 + 55, I * 15 + TopMargin, 270, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                    Prt = ":"
                    Rect = New RectangleF(Pt + 5 + 55 + 270, I * 15 + TopMargin, 10, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    Prt = Format(dr("Rdate"), "dd/MMM/yyyy")
                    Rect = New RectangleF(Pt + 5 + 55 + 280, I * 15 + TopMargin, 100, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)

                    ' The receipt number is drawn at x = 500 in the label column, and the net
                    ' amount right-aligned at the right edge on the same row.
                    Prt = "Receipt No : " & Trim(dr("RecIssNo") & "")
                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    ' Amt is the net from the grouped query. An issue that outweighs the receipts
                    ' under one key prints negative, for example -1000.00.
                    Prn(7) = Format(Val(dr("Amt") & ""), "0.00")
                    Prt = Prn(7)
                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                Else
                    I = I + 1
                    If Not Val(dr("Wt") & "") = 0 Then
                        ' The weight shown is the summed Wt column, not Amt divided by Rate. The
                        ' "=" reads as a division only when the stored weight matches the rate,
                        ' e.g. 6000.00 / 6000.00 = 1.000 gm.
                        Prt = "Advance Wt : " & Format(Val(dr("Amt") & ""), "0.00") & " / " & Format(Val(dr("Rate") & ""), "0.00") & " = " & Format(Val(dr("Wt") & ""), "0.000") & " gm Date : " & Format(dr("Rdate"), "dd/MMM/yyyy")
                        ' The weight text is right-aligned in a box from x = 65 to 500, so it ends
                        ' where the receipt number starts on the same row.
                        Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 435, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                    Else
                        Prt = "Advance Date"
                        Rect = New RectangleF(Pt + 5 + 55, I * 15 + TopMargin, 270, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        Prt = ":"
                        Rect = New RectangleF(Pt + 5 + 55 + 270, I * 15 + TopMargin, 10, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                        Prt = Format(dr("Rdate"), "dd/MMM/yyyy")
                        Rect = New RectangleF(Pt + 5 + 55 + 280, I * 15 + TopMargin, 100, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                        Prn(7) = Format(Val(dr("Amt") & ""), "0.00")
                        Prt = Prn(7)
                        Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                        e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                    End If

                    ' The receipt number is drawn for both branches, after either the weight text
                    ' or the date and amount.
                    Prt = "Receipt No : " & Trim(dr("RecIssNo") & "")
                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                End If
                ' TotAmount is the net of all advance rows and feeds the balance below.
                TotAmount = Val(TotAmount) + Val(dr("Amt") & "")
                ' TotWeight is summed alongside TotAmount, but only TotAmount is read by the
                ' balance row below.
                TotWeight = Val(TotWeight) + Val(dr("wt") & "")
            Loop
            ' The balance row appears only when the net advance is non-zero.
            If LastCusName = "C" Then
                If Not Val(TotAmount) = 0 Then
                    I = I + 1

                    Prt = "Balance"
                    Rect = New RectangleF(Pt + 5 + 435, I * 15 + TopMargin, 150, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SF)
                    If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "DDDDD" Then
                        If Not Val(PurAmount) = 0 Then
                            ' For these codes a non-zero PurAmount (the Approximate Value row)
                            ' replaces the sales and exchange figures. Example: 20000 - 5000
                            ' advance = 15000.00.
                            Prn(7) = IIf(Val(PurAmount) - Val(TotAmount) = 0, "Nil", Format(Val(PurAmount) - Val(TotAmount), "0.00"))
                        Else
                            ' Balance = sales total - (net advances + exchange total), and zero
                            ' prints "Nil". Example: 50000.00 - (10000.00 + 15000.00) = 25000.00.
                            ' A negative result prints with its minus sign.
                            Prn(7) = IIf((Val(TotSalesAmount) - (Val(TotAmount) + Val(TotPurchaseAmount))) = 0, "Nil", Format((Val(TotSalesAmount)) - (Val(TotAmount) + Val(TotPurchaseAmount)), "0.00"))
                        End If
                    Else
                        ' For other company codes the balance always uses the sales total less
                        ' advances and the exchange figure, whatever PurAmount holds.
                        Prn(7) = IIf((Val(TotSalesAmount)) - (Val(TotAmount) + Val(TotPurchaseAmount)) = 0, "Nil", Format((Val(TotSalesAmount)) - (Val(TotAmount) + Val(TotPurchaseAmount)), "0.00"))
                    End If
                    Prt = Prn(7)
                    Rect = New RectangleF(Pt + 5 + 585, I * 15 + TopMargin, 105, 20)
                    e.Graphics.DrawString(Prt, f9, Brushes.Black, Rect, SFR)
                End If
            Else
                ' Without the "C" layout the advance list simply ends with one blank row and no
                ' balance.
                I = I + 1
            End If

        Else
            ' This is the column-listing body for every LastCusName other than "C", "WT" and "SR".
            ' Its item rows are monospaced text, not label and value boxes.
            If SalesP = True Then
                If Not UCase(Trim(Vchtype)) = "EQ" Then
                    I = I + 1
                    Prt = "REPAIR SMITH ISSUE"
                    Rect = New RectangleF(Pt + 5, I * 15 + TopMargin, 675, 40)
                    e.Graphics.DrawString(Prt, f18, Brushes.Black, Rect, SFC)
                Else
                    ' In this branch the estimate line is drawn at the current row without first
                    ' stepping I, unlike the sales title above it.
                    Prt = LSet("EstimateNo: " & PrnBillNo, 20)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    Prt = "ESTIMATE"
                    f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                End If
                f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                ' Two rows under the title, then a rule, then the heading row, then another rule
                ' directly above the first item row.
                I = I + 2
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                Prn(0) = LSet("Qty", 7)
                Prn(1) = LSet("Description", 24)
                Prn(2) = RSet("", 4)
                Prn(6) = RSet("", 10)
                Prn(3) = RSet("Gross Wt", 14)
                Prn(4) = RSet("Less Wt", 10)
                Prn(5) = RSet("Net Wt", 10)
                Prn(7) = RSet("Amount", 13)

                ' The heading is 7+1+24+1+4+1+14+1+10+1+10+1+13 = 88 characters. Lucida Console is
                ' monospaced, so any row built to the same widths lines up under these headings.
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                Dim Row As Integer = 0
                With DataSalView
                    ' Rows run from StartLine to RowCount - 2, so the last grid row is never
                    ' listed. Every grid loop in this handler uses the same bound.
                    For Row = StartLine To .RowCount - 2
                        ' Only rows with RecIss "R" are listed and added to the totals; other rows
                        ' just move StartLine on.
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            Prt = Trim(.Item(0, StartLine).Value & "")
                            ' The quantity is Val of Pieces padded to 7, so "2.0" prints "2" and a
                            ' blank cell prints "0".
                            Prn(0) = LSet(Val(Trim(.Item("Pieces", Row).Value & "")), 7)
                            ' The description gets 28 characters and the HSN slot is an empty
                            ' string with no padding. That keeps 7 + 1 + 28 + 1 + 0 + 1 = 38
                            ' characters ahead of Gross Wt, the same as the heading row. LSet cuts
                            ' longer names to 28.
                            Prn(1) = LSet(Trim(.Item("ItemName", Row).Value & ""), 28)
                            Prn(2) = ""
                            Prn(3) = RSet(Trim(.Item("Weight", Row).Value & ""), 14)
                            Prn(4) = RSet(Trim(.Item("LessWeight", Row).Value & ""), 10)
                            Prn(5) = RSet(Trim(.Item("NetWeight", Row).Value & ""), 10)
                            Prn(6) = RSet("", 10)
                            Prn(7) = RSet(Trim(.Item("Amount", Row).Value & ""), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                            ' Only R rows reach these sums, so non-R rows on the page add nothing
                            ' to the amount, total, tax or weight totals.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Row).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Row).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Row).Value & ""))

                            PrnSQty = PrnSQty + Val(Trim(.Item("Pieces", Row).Value & ""))
                            PrnSGrsWt = PrnSGrsWt + Val(Trim(.Item("Weight", Row).Value & ""))
                            PrnSLessWt = PrnSLessWt + Val(Trim(.Item("LessWeight", Row).Value & ""))
                            PrnSNetWt = PrnSNetWt + Val(Trim(.Item("NetWeight", Row).Value & ""))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                            Prt = ""
                            ' Remarks get their own line, indented 8 spaces under the description.
                            If Not Trim(.Item("Remarks", Row).Value & "") = "" Then
                                Prt = Trim(.Item("Remarks", Row).Value & "")
                                I = I + 1
                                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                                ' Space(8) indents the remark, which is not padded or cut, so a
                                ' long remark runs to the right across the numeric columns.
                                e.Graphics.DrawString(Space(8) & Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                            End If
                            Prt = ""
                        End If
                        ' StartLine moves on for every scanned row, R or not. There is no
                        ' page-break test inside this loop, so a long grid keeps drawing down the
                        ' page.
                        StartLine = StartLine + 1
                    Next

                End With
                ' This test comes after the whole listing is drawn, so it only keeps the totals
                ' block off a page whose rows went past 40 (40 * 15 + 30 = 630).
                If I > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                Prt = ""
                ' The TOTAL row carries the summed quantity in the 7-wide QTY slot, so it lines up
                ' under the item quantities.
                Prn(0) = LSet(Val(PrnSQty), 7)
                Prn(1) = LSet("TOTAL", 24)
                Prn(2) = RSet("", 4)
                ' The slots are filled out of their usual order: Prn(6) holds the gross, Prn(3)
                ' the less and Prn(4) the net weight. The concatenation below lists 6, 3, 4, so
                ' the totals land under Gross Wt, Less Wt and Net Wt with widths 14, 10 and 10.
                ' Prn(5) is set but left out of that concatenation.
                Prn(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                Prn(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                Prn(5) = RSet("", 10)

                Prn(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)

                ' For an estimate (Vchtype "EQ"), SRR69, SRR70, SRR87 and SRR88 show the
                ' tax-inclusive Total. Every other case shows Amount, and a zero prints blank.
                If Not UCase(Trim(Vchtype)) = "EQ" Then
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Prn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    Else
                        Prn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    End If
                Else
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                        Prn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    Else
                        Prn(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    End If
                End If


                ' 7 + 1 + 24 + 1 + 4 + 1 = 38 characters come before the gross total, matching the
                ' heading and item rows.
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(6), " ", Prn(3), " ", Prn(4), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)


                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                ' The summary slots are reset to blanks before the discount, tax and bill rows.
                ' Each row's label and amount then take the last 24 of its 88 characters.
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)
                Prn(6) = LSet("", 10)
                ' The discount row is printed before the tax rows in this layout. The detail
                ' layout prints it after its Total row.
                If Not Val(PrnDiscount) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("Discount", 10)
                    Prn(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If
                ' Estimates skip tax, round off and the bill total, ending the sales block at the
                ' TOTAL and discount rows.
                If Not UCase(Trim(Vchtype)) = "EQ" Then

                    If Not Val(PrnTax) = 0 Then
                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 24)
                        Prn(2) = RSet("", 7)
                        Prn(3) = LSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        ' PrnTax is split evenly between CGST and SGST. The 1.5 % in the label is
                        ' fixed text; the amounts come from the summed Tax column, not from that
                        ' rate. A Tax total of 300 prints 150.00 on each row.
                        Prn(6) = LSet("CGST 1.5 % ", 10)
                        Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        ' The widths are 4+1+24+1+7+1+14+1+10+1+10+1+13 = 88, so the tax amount
                        ' ends in the same column as the Amount heading.
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                        I = I + 1
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 24)
                        Prn(2) = RSet("", 7)
                        Prn(3) = LSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prn(6) = LSet("SGST 1.5 % ", 10)
                        Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        ' Round off prints with its own sign here, and is added into BillAmount
                        ' below rather than subtracted.
                        If Not Val(PrnRndOff) = 0 Then
                            Prn(0) = LSet("", 4)
                            Prn(1) = LSet("", 24)
                            Prn(2) = RSet("", 7)
                            Prn(3) = RSet("", 14)
                            Prn(4) = RSet("", 10)
                            Prn(5) = RSet("", 10)

                            Prn(6) = LSet("Round Off", 10)
                            Prn(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        End If

                        If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                            Prn(0) = LSet("", 4)
                            Prn(1) = LSet("", 24)
                            Prn(2) = RSet("", 7)
                            Prn(3) = RSet("", 14)
                            Prn(4) = RSet("", 10)
                            Prn(5) = RSet("", 10)
                            Prn(6) = LSet("BillAmount", 10)
                            ' In the sales section round off is added, not subtracted. Total
                            ' 10299.60, RndOff 0.40 and Discount 0 give BillAmount 10300.00. The
                            ' same figure is kept in TotPurchaseAmount.
                            Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                            I = I + 1
                            e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                            ' In this layout the sales BillAmount is also stored in
                            ' TotPurchaseAmount. The exchange section overwrites it when PURCHASE
                            ' is True.
                            TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Else
                            Prn(0) = LSet("", 4)
                            Prn(1) = LSet("", 24)
                            Prn(2) = RSet("", 7)
                            Prn(3) = RSet("", 14)
                            Prn(4) = RSet("", 10)
                            Prn(5) = RSet("", 10)

                            Prn(6) = LSet("Total", 10)
                            ' This path needs both discount and round off to be zero, so Total +
                            ' Discount equals PrnTotal here.
                            Prn(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        End If
                    End If
                End If
                ' TotSalesAmount = Total + RndOff + Discount. For example 10000 + 0.40 + 50 =
                ' 10050.40. The balance row uses this value.
                TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
            End If

            ' The amount, tax and total sums are cleared so the exchange section adds only its own
            ' rows.
            SPprn = 0
            ' PrnDiscount and PrnRndOff stay set here and are cleared below only when SALES is
            ' True.
            PrnAmount = 0
            PrnTax = 0
            PrnTotal = 0
            If PURCHASE = True Then

                ' A purchase-only slip (SALES False) gets its own bill number and date row. With
                ' SALES True the section is titled EXCHANGE instead.
                If SALES = False Then
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    If Not UCase(Trim(Vchtype)) = "EQ" Then
                        Prt = LSet("BillNo   : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        ' A purchase-only slip in this layout is titled "PURCHASE". The detail
                        ' layout uses "REPAIR SMITH ISSUE" in the same place.
                        Prt = "PURCHASE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                    Else
                        Prt = LSet("Estimate No : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "PURCHASE ESTIMATE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 350, I * 15 + TopMargin)
                    End If
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    Prt = RSet("Date : " & PrnBillDate, 23)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 600, I * 15 + TopMargin)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                Else
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    If Not UCase(Trim(Vchtype)) = "EQ" Then
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "EXCHANGE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 300, I * 15 + TopMargin)
                    Else
                        Prt = LSet("Estimate No : " & PrnBillNo, 20)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        f12n = New Font("Lucida Console", 12, FontStyle.Bold)
                        Prt = "PURCHASE ESTIMATE"
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 350, I * 15 + TopMargin)
                    End If

                    f12n = New Font("Lucida Console", 9, FontStyle.Bold)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                End If
                ' The exchange heading adds "HSN" in the 4-wide slot. The row is 88 characters,
                ' like the sales heading above.
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                Prn(0) = LSet("Qty", 7)
                Prn(1) = LSet("Description", 24)
                Prn(2) = RSet("HSN", 4)
                Prn(6) = RSet("", 10)
                Prn(3) = RSet("Gross Wt", 14)
                Prn(4) = RSet("Less Wt", 10)
                Prn(5) = RSet("Net Wt", 10)
                Prn(7) = RSet("Amount", 13)
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin, 710 + 50, I * 15 + TopMargin)
                ' Clearing PrnTax again leaves only the exchange rows' tax for the CGST and SGST
                ' rows below.
                PrnTax = 0

                ' When SALES is True, the discount and round off are cleared so the exchange
                ' totals below do not apply them. Otherwise they carry into this section's
                ' BillAmount.
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If
                ' The exchange listing always scans from the first grid row; StartLine then tracks
                ' Row and ends one past the last row.
                StartLine = 0
                With DataSalView
                    ' The For bound is read once, as 0, so every grid row is scanned here.
                    ' StartLine counts along with Row and has no page-break test inside this loop.
                    For Row As Integer = StartLine To .RowCount - 2
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then

                            ' The Less Wt column here shows Wastage, left blank for BillType "SR"
                            ' rows. The column total below still adds Wastage from every row, SR
                            ' rows included.
                            If UCase(Trim(.Item("BillType", Row).Value & "")) = "SR" Then
                                Prn(4) = RSet("", 10)
                            Else
                                Prn(4) = RSet(Trim(.Item("Wastage", Row).Value & ""), 10)
                            End If

                            Prt = Trim(.Item(0, StartLine).Value & "")
                            Prn(0) = LSet(Val(Trim(.Item("Pieces", Row).Value & "")), 7)
                            ' Metal "G" and "S" rows print fixed descriptions instead of the item
                            ' name.
                            If UCase(Trim(.Item("Metal", Row).Value & "")) = "G" Then
                                Prn(1) = LSet("WORN OUT GOLD", 24)
                            Else
                                If UCase(Trim(.Item("Metal", Row).Value & "")) = "S" Then
                                    Prn(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    Prn(1) = LSet(Trim(.Item("ItemName", Row).Value & ""), 24)
                                End If
                            End If

                            ' Every exchange row carries the same fixed HSN text, right-aligned in
                            ' 4 characters to match the HSN heading.
                            Prn(2) = RSet("7106", 4)
                            Prn(6) = RSet("", 10)
                            Prn(3) = RSet(Trim(.Item("Weight", Row).Value & ""), 14)
                            Prn(5) = RSet(Trim(.Item("NetWeight", Row).Value & ""), 10)
                            Prn(7) = RSet(Trim(.Item("Amount", Row).Value & ""), 13)
                            Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                            ' These three sums were zeroed before this section, so BillAmount and
                            ' the tax rows below cover the exchange rows only.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", Row).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", Row).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", Row).Value & ""))

                            ' The PrnP sums are held outside this method and only added to here.
                            ' They feed the exchange TOTAL row.
                            PrnPQty = PrnPQty + Val(Trim(.Item("Pieces", Row).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(.Item("Weight", Row).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(.Item("Wastage", Row).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(.Item("NetWeight", Row).Value & ""))
                            I = I + 1
                            f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                        End If
                        StartLine = StartLine + 1
                    Next
                End With

                ' Checked after the exchange rows are drawn; past row 40 the totals block waits
                ' for another page.
                If I > 40 Then
                    e.HasMorePages = True
                    Return
                End If
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)
                ' Less Wt in the exchange TOTAL row is the Wastage sum to three decimals, matching
                ' what that column showed per row except for SR rows.
                Prn(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)

                Prt = ""
                ' This TOTAL row uses the heading's widths, so the quantity, gross, less and net
                ' weights and the amount each end under their own heading.
                Prn(0) = LSet(Val(PrnPQty), 7)
                Prn(1) = LSet("TOTAL", 24)
                Prn(2) = RSet("", 4)
                Prn(6) = RSet("", 10)
                Prn(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                Prn(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                Prn(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)
                Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(7))
                I = I + 1
                f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                I = I + 1
                e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                ' The summary slots are reset to blanks. Prn(2) is now 7 wide, not the 4 of the
                ' heading, and the tax rows below keep that width.
                Prn(0) = LSet("", 4)
                Prn(1) = LSet("", 24)
                Prn(2) = RSet("", 7)
                Prn(3) = RSet("", 14)
                Prn(4) = RSet("", 10)
                Prn(5) = RSet("", 10)

                Prn(6) = LSet("", 10)
                If Not Val(PrnTax) = 0 Then
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(3) = LSet("", 21)
                    Prn(4) = RSet("", 1)
                    Prn(5) = RSet("", 1)
                    ' Half of PrnTax on each of the CGST and SGST rows; the percentage in the
                    ' label is fixed text. Example: Tax 300 gives 150.00 each.
                    Prn(6) = LSet("CGST 1.5 % ", 10)
                    Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    ' Prn(2) is still the 7-wide blank from the reset above, which keeps this row
                    ' at 88 characters with the amount under Amount.
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(6), " ", Prn(7))
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    I = I + 1
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(3) = LSet("", 21)
                    Prn(4) = RSet("", 1)
                    Prn(5) = RSet("", 1)
                    Prn(6) = LSet("SGST 1.5 % ", 10)
                    Prn(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(5), " ", Prn(6), " ", Prn(7))
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    ' After the two tax halves, "Total" shows PrnTotal, the exchange rows'
                    ' tax-inclusive sum with no discount or round off.
                    Prn(6) = LSet("Total", 10)
                    Prn(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                ' The discount row is drawn only for a non-zero PrnDiscount, which is already zero
                ' here when SALES is True.
                If Not Val(PrnDiscount) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("Discount", 10)
                    Prn(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                If Not Val(PrnRndOff) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("Round Off", 10)
                    ' The sign is flipped on print because RndOff is subtracted in BillAmount
                    ' below. An RndOff of 0.40 shows as -0.40.
                    Prn(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * (-1), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                End If

                If Not Val(PrnDiscount) = 0 Or Not Val(PrnRndOff) = 0 Then
                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    Prn(6) = LSet("BillAmount", 10)
                    ' Total - RndOff - Discount. Example: 10000.40 - 0.40 - 100 = 9900.00. A zero
                    ' result prints blank.
                    Prn(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                    I = I + 1
                    e.Graphics.DrawLine(Pens.Gray, Pt + (-27), I * 15 + TopMargin + 10, 710 + 50, I * 15 + TopMargin + 10)

                    ' TotPurchaseAmount keeps the BillAmount figure, as text with two decimals,
                    ' for the balance calculation in the detail layout.
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    ' The amount in words drops the sign and rounds to whole units, so -1234.60 is
                    ' written as 1235. LSet pads or cuts the words to 74 characters, and a zero
                    ' amount leaves them blank.
                    If Val(TotPurchaseAmount) > 0 Then
                        Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    Else
                        If Val(TotPurchaseAmount) < 0 Then
                            Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Prn(0) = LSet("", 74)
                        End If
                    End If

                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)

                Else
                    ' Without discount or round off TotPurchaseAmount equals PrnTotal, the
                    ' exchange rows' tax-inclusive sum.
                    TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                    Prn(0) = LSet("", 4)
                    Prn(1) = LSet("", 24)
                    Prn(2) = RSet("", 7)
                    Prn(3) = RSet("", 14)
                    Prn(4) = RSet("", 10)
                    Prn(5) = RSet("", 10)

                    ' Same words rule: the sign is dropped, the amount is rounded to whole units
                    ' and the text is held to 74 characters.
                    If Val(TotPurchaseAmount) > 0 Then
                        Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                    Else
                        If Val(TotPurchaseAmount) < 0 Then
                            Prn(0) = LSet("(" & SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Prn(0) = LSet("", 74)
                        End If
                    End If

                    Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(4), " ", Prn(6), " ", Prn(7))
                    I = I + 1
                    f12n = New Font("Lucida Console", 9, FontStyle.Regular)

                End If

                ' Payment rows from DataColl. On R rows Details "CASH" becomes "TO PAY" and the
                ' amount is negated and formatted, so 500 prints -500.00. Otherwise "CASH" becomes
                ' "CASH RECEIVED" and the amount prints as stored. "ORDER" becomes "ORDER ADVANCE"
                ' either way.
                With DataColl
                    For Row As Integer = 0 To .RowCount - 2
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 13)
                        Prn(2) = RSet("", 7)
                        Prn(3) = RSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prt = Trim(.Item(0, 0).Value & "")
                        ' RSet right-aligns the label in 32 characters, so it ends just left of
                        ' the amount; longer text is cut to 32. The row is
                        ' 4+1+13+1+7+1+14+1+32+1+13 = 88 characters, the same width as the tables
                        ' above.
                        Prn(6) = RSet(Trim(.Item("Details", Row).Value & ""), 32)
                        ' R rows negate the stored amount and format it with two decimals. Other
                        ' rows keep the stored text, so their decimals follow the grid.
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("TO PAY", 32)
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            Else
                                If UCase(Trim(Prn(6))) = "ORDER" Then
                                    Prn(6) = RSet("ORDER ADVANCE", 32)
                                    Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                                Else
                                    Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                                End If
                            End If
                        Else
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("CASH RECEIVED", 32)
                            Else
                                If UCase(Trim(Prn(6))) = "ORDER" Then
                                    Prn(6) = RSet("ORDER ADVANCE", 32)
                                End If
                            End If
                            Prn(7) = RSet(Trim(.Item("Amounts", Row).Value & ""), 13)
                        End If
                        ' Prn(4) and Prn(5) are left out, which is why the 32-wide label slot
                        ' still gives an 88-character row.
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6), " ", Prn(7))

                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                    Next
                End With

                ' Clearing this form-level flag makes later calls of this handler skip the
                ' exchange section until PURCHASE is set True again.
                PURCHASE = False
            Else
                ' Only "CASH" is relabelled here; other Details print as stored.
                With DataColl
                    ' The last DataColl row is left out, as in every other grid loop in this
                    ' handler.
                    For Row As Integer = 0 To .RowCount - 2
                        Prn(0) = LSet("", 4)
                        Prn(1) = LSet("", 13)
                        Prn(2) = RSet("", 7)
                        Prn(3) = RSet("", 14)
                        Prn(4) = RSet("", 10)
                        Prn(5) = RSet("", 10)
                        Prt = Trim(.Item(0, 0).Value & "")
                        Prn(6) = RSet(Trim(.Item("Details", Row).Value & ""), 32)
                        If UCase(Trim(.Item("RecIss", Row).Value & "")) = "R" Then
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("TO PAY", 32)
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            Else
                                Prn(7) = RSet(Format(Val(Trim(.Item("Amounts", Row).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Prn(6))) = "CASH" Then
                                Prn(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Prn(7) = RSet(Trim(.Item("Amounts", Row).Value & ""), 13)
                        End If
                        Prt = String.Concat(Prn(0), " ", Prn(1), " ", Prn(2), " ", Prn(3), " ", Prn(6), " ", Prn(7))
                        I = I + 1
                        f12n = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(Prt, f12n, Brushes.Black, Pt + 5, I * 15 + TopMargin)
                    Next
                End With
            End If
            I = 52
            ' Last page of the general layout; nothing further is printed for this job.
            e.HasMorePages = False
        End If
    End Sub
#End Region
End Class
