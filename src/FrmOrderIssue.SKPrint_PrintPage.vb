' Prints an order-issue slip one page at a time from the SKPrint PrintPage event. It reads the
' order from the DataSalView and DataColl grids, the Customer and Outstanding tables, and Prn*
' values that this method does not compute. Five company codes get a compact one-page form: bill
' number, dates, customer address and netted advance lines. Every other code gets the letterhead
' form, drawn in a fixed order: letterhead, issue block, customer block, the smith-issue table
' with its tax and total lines, the exchange table and its amount in words when PURCHASE is set,
' the payment lines from DataColl, and the signatures. Pages break only at the row-limit checks in
' and after the item loops. Resuming depends on StartLine and StartLinePur pointing past rows
' already drawn, and on SalesP and PURCHASE being cleared as each section finishes, so these
' members and the Prn* totals must hold their starting values before the job begins.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one page of the order-issue slip. The print system calls it again for each page while
    ''' HasMorePages is left True. Every call starts from the top, so the letterhead and customer
    ''' block are drawn again on each page. Progress between calls is kept only in StartLine,
    ''' StartLinePur, SalesP, PURCHASE and the Prn* running totals, and none of these is reset here.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim PRect As Pen
        Dim StringF As StringFormat
        Dim StringFR As StringFormat
        Dim StringF0 As StringFormat
        Dim LArea As RectangleF
        Dim FontB6 As Font
        Dim FontB6B As Font
        Dim FontB8 As Font
        Dim FontB8B As Font
        Dim FontB9 As Font
        Dim FontB9B As Font
        Dim FontBT As Font
        Dim FontB10 As Font
        Dim FontB11 As Font
        Dim FontB11B As Font
        Dim FontB12 As Font
        Dim FontB12B As Font
        Dim FontB14 As Font
        Dim FontB14B As Font
        Dim FontTnr As Font
        Dim FontUL10 As Font
        Dim DrawFont As Font
        Dim FontL8 As Font
        Dim SB As SolidBrush
        ' LiNeC is a row index, not a position. Each y is LiNeC times 15 or 20 plus Sno, so the
        ' same row number lands at different heights in different sections.
        Dim LiNeC As Integer   'FOR LINE
        Dim Centre As Boolean
        ' MyRec1 is reused for each read in a layout. It first holds the customer row and then, in
        ' the compact layout, the netted advance rows. Each new SKDATA result replaces the one
        ' before.
        Dim MyRec1 As SqlDataReader
        Dim Sstring As String
        ' MyStr is the scratch buffer for each piece of text before it is drawn. The advance query
        ' text is also built in it before it goes to SKDATA, so any step that reads MyStr must set
        ' it first.
        Dim MyStr As String = ""
        Centre = False
        Dim Lo1 As Double
        Dim Lm1 As Integer
        ' Sno is added to every y as a top offset: 30 in the letterhead layout and 25 in the
        ' compact layout. Lm1 is the left margin that x positions are measured from.
        Dim Sno As Integer = 30
        ' LPos1 and LPos11 are the loop indexes of the smith-issue and booking tables. The loops
        ' take their starting row from StartLine, so these values carry nothing from one call to
        ' the next.
        Dim LPos1 As Integer
        Dim LPos11 As Integer
        Lm1 = 60
        LiNeC = 0
        ' OrderType is set to "C" on every call, so the "C" branches below are the ones taken on
        ' each page.
        OrderType = "C"

        ' StringF, StringFR and StringF0 give near, far and centre alignment. StringFR
        ' right-aligns figures so that values with different numbers of digits all end at the
        ' box's right edge. StringF0 centres the letterhead in its 675-wide box. LineLimit shows
        ' only whole lines that fit the box height, so text taller than its box is dropped rather
        ' than cut through.
        StringF = New StringFormat()
        StringF.Alignment = StringAlignment.Near
        StringF.FormatFlags = StringFormatFlags.LineLimit

        StringFR = New StringFormat()
        StringFR.Alignment = StringAlignment.Far
        StringFR.FormatFlags = StringFormatFlags.LineLimit

        StringF0 = New StringFormat()
        StringF0.Alignment = StringAlignment.Center
        StringF0.FormatFlags = StringFormatFlags.LineLimit

        LArea = New RectangleF(80, 0, 150, 15)

        PRect = New Pen(Color.Black, 1)

        FontB6 = New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        FontB6B = New Font("BebasNeue-Bold", 6, FontStyle.Bold)

        FontB8 = New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        FontB8B = New Font("BebasNeue-Bold", 8, FontStyle.Bold)

        FontB9 = New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        FontB9B = New Font("BebasNeue-Bold", 9, FontStyle.Bold)

        ' FontBT and FontB10 are both 10-point, Regular and Bold. FontBT is used for the issue
        ' block, dates and phone lines, and FontB10 for the customer name and the GSTIN/PAN line.
        FontBT = New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        FontB10 = New Font("BebasNeue-Bold", 10, FontStyle.Bold)

        FontB11 = New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        FontB11B = New Font("BebasNeue-Bold", 11, FontStyle.Bold)

        FontB12 = New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        FontB12B = New Font("BebasNeue-Bold", 12, FontStyle.Bold)

        FontB14 = New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        FontB14B = New Font("BebasNeue-Bold", 14, FontStyle.Bold)

        ' FontTnr is the 16-point bold face for every letterhead title and for the ORDER SMITH
        ' ISSUE heading. DrawFont is the fixed-pitch face for every line whose columns are built
        ' with LSet and RSet. It is reassigned before most such draws, so its size at any point
        ' depends on the step just before.
        FontTnr = New Font("Times New Roman", 16, FontStyle.Bold)
        DrawFont = New Font("Lucida Console", 10, FontStyle.Bold)
        SB = New SolidBrush(Color.Black)
        FontUL10 = New Font("BebasNeue-Bold", 10, FontStyle.Underline)
        ' Compact layout: these codes get the bill number, dates, customer and advance details at
        ' fixed positions, with no letterhead and no item table. The code is trimmed and
        ' upper-cased before it is compared. With Sno 25, row 9 plus the extra 7 lands at y =
        ' 9*20+25+7 = 212.
        If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" _
            Or Trim(UCase(compcode)) = "SRRE0" Then
            LiNeC = 9
            ' The bill number is drawn at x 210 (Lm1+50+100), the bill date at x 385 and the due
            ' date at x 570, all on row 9. Each box is 100 by 20, so a value too wide for 100
            ' units keeps only the wrapped lines that fit the 20-unit height.
            MyStr = PrnBillNo
            Sno = 25
            LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno + 7, 100, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            MyStr = PrnBillDate
            LArea = New RectangleF(Lm1 + 50 + 275, LiNeC * 20 + Sno + 7, 100, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            ' The due date comes from the first grid row only. A blank cell prints nothing.
            If Trim(DataSalView.Item("DueDate", 0).Value & "") <> "" Then
                ' Format with "dd/MMM/yyyy" writes the month as its short name. The bill date
                ' beside it is drawn as the prepared text in PrnBillDate, with no formatting here.
                MyStr = Format(DataSalView.Item("DueDate", 0).Value, "dd/MMM/yyyy")
                LArea = New RectangleF(Lm1 + 50 + 460, LiNeC * 20 + Sno + 7, 100, 20)
                e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            End If
            LiNeC = 23
            ' cuscode is passed through Val, so a blank or non-numeric TCusCode becomes 0. When no
            ' row is returned, nothing in the block below is printed.
            MyRec1 = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")) & "", MainCon)
            Sstring = ""
            ' Only the first returned row is read. If several customers share one cuscode,
            ' whichever row the server returns first is printed.
            If MyRec1.Read Then
                ' The name goes on row 33 at the 20-unit scale, y = 33*20+25 = 685, at x 210. Each
                ' address line that prints drops 20 more units: 705, 725 and so on.
                LiNeC = 33
                ' An empty salutation prints the name alone, with no separator. The letterhead
                ' layout prints "Mr/Ms" in that case.
                MyStr = IIf(Trim(MyRec1.Item("Salutation") & "") = "", "", Trim(MyRec1.Item("Salutation") & "") & " : ") & MyRec1.Item("Cusname") & ""
                LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 25)
                e.Graphics.DrawString(MyStr, FontB10, Brushes.Black, LArea, StringF)

                DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                ' Cof is printed on its own line directly under the name, and only when it has
                ' text after trimming.
                MyStr = Trim(MyRec1.Item("Cof") & "")
                ' Each address line moves LiNeC down only when it is printed, so empty fields
                ' leave no gap.
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If

                MyStr = ""
                MyStr = Trim(MyRec1.Item("DoorNo") & "")
                ' A comma goes between two parts only when both are present, so a missing door
                ' number or street leaves no stray separator. The same rule joins Add2 with add3,
                ' Area with City, and Cell with Phone.
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Add1") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                ' No Trim is applied before Add1 is appended, so the space after the comma
                ' survives. DoorNo "12" and Add1 "Main Rd" print as "12, Main Rd".
                MyStr = MyStr & Trim(MyRec1.Item("Add1") & "")
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("Add2") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("add3") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                ' Trim(MyStr) here strips the space that follows the comma. Add2 "North St" and
                ' add3 "East" therefore print as "North St,East". Area with City and Cell with
                ' Phone are joined the same way.
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("add3") & "")
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = ""
                MyStr = Trim(MyRec1.Item("Area") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("City") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("City") & "")
                ' The pincode is joined with a dash only when area or city is present. A pincode
                ' on its own prints without a dash.
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Pincode") & "") <> "" Then
                    MyStr = MyStr & "-"
                End If
                ' Area "West", City "Town" and Pincode "600001" trace to "West,Town", then
                ' "West,Town-", then "West,Town-600001". With Area and City both empty, "600001"
                ' prints alone.
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("Pincode") & "")
                If Trim(MyStr) <> "" And Trim(MyStr) <> "-" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("GstNos") & "")
                ' The GSTIN label is added only when GstNos has text. Otherwise MyStr stays as the
                ' empty trimmed value, so the PAN test below starts from nothing.
                If Trim(MyRec1.Item("GstNos") & "") <> "" Then
                    MyStr = "GSTIN : " & Trim(MyRec1.Item("GstNos") & "")
                End If

                ' GSTIN and PAN share one line, joined by a comma when both exist. Either one
                ' alone prints on its own.
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("PanNo") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                If Trim(MyRec1.Item("PanNo") & "") <> "" Then
                    MyStr = MyStr & "PAN NO : " & Trim(MyRec1.Item("PanNo") & "")
                End If
                ' This line uses the bold 10-point face, unlike the 9-point address lines above
                ' it, and it takes the next free row after the address.
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB10, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("Cell") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Phone") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                ' If both Cell and Phone are empty, the phone line is skipped and LiNeC keeps
                ' whatever row the address reached.
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("Phone") & "")

                If Trim(MyStr) <> "" Then
                    ' The phone line goes on fixed row 39 (y = 39*20+25 = 805), however many
                    ' address lines came before it.
                    LiNeC = 39
                    LArea = New RectangleF(Lm1 + 50 + 100, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
                End If
            End If
            ' Finds every bill that shares OrderNo, then nets its Outstanding rows per receipt
            ' number, date and rate. R rows add and all other rows subtract, for both amount and
            ' weight. Rows with de = 'Y' are left out at both levels. A receipt of 5000 and an
            ' issue of 1000 under the same RecIssNo, date and rate print as one line of 4000. A
            ' missing rate is grouped as 0. Lines come out in date order.
            MyStr = "select isnull(Rate,0) Rate,RDate,sum(case when reciss='R' then Amount else -Amount end) Amt,sum(case when reciss='R' then Weight else -Weight end) Wt,RecIssNo from Outstanding S where isnull(de,'')<>'Y'  "
            ' Single quotes in OrderNo are doubled so the value stays inside one SQL string
            ' literal.
            MyStr = MyStr & " and BillNo in(Select Distinct BillNo from OutStanding where isnull(de,'')<>'Y' and OrderNo ='" & Replace(Trim(OrderNo), "'", "''") & "') group by RecIssNo,RDate,isnull(Rate,0) Order by RDate "
            ' This query runs on TranCon, while the customer lookup above used MainCon, so
            ' Customer and Outstanding are read through separate connections.
            MyRec1 = SKDATA(MyStr, TranCon)
            Dim tsalqty As Double = 0.0
            Dim totsalesvalue As Double = 0.0
            ' Amt2 is cleared here so that its count covers only the advance lines drawn in this
            ' call.
            Amt2 = 0
            ' The heading sits on row 23 at the 20-unit scale. The advance lines below use their
            ' own fixed base and do not follow the customer block.
            LiNeC = 23
            MyStr = "Advance Details :"
            ' The heading is drawn at x 125 (Lm1+5+60) and y = 23*20+25 = 485, in a 475 by 25 box.
            LArea = New RectangleF(Lm1 + 5 + 60, LiNeC * 20 + Sno, 475, 25)
            ' The codes listed here underline the heading. SRRE0, which is also in the compact
            ' group, gets bold instead.
            If Trim(UCase(compcode)) = "SRRD0" Or Trim(UCase(compcode)) = "SRRB4" Or Trim(UCase(compcode)) = "SRRB5" Or Trim(UCase(compcode)) = "SRRR0" Then
                e.Graphics.DrawString(MyStr, FontUL10, Brushes.Black, LArea, StringF)
            Else
                e.Graphics.DrawString(MyStr, FontB10, Brushes.Black, LArea, StringF)
            End If
            ' LiNeC is reset so the advance lines count from their own base. From here it no
            ' longer tracks the customer block.
            LiNeC = 0
            ' Each reader row gives one line. With no rows the heading prints alone. Nothing in
            ' this loop checks the page bottom: the twentieth line lands at 465+20*15+25 = 790,
            ' and any later lines keep moving down.
            While MyRec1.Read()
                ' Amt2 counts the advance lines. tsalqty sums Amt and totsalesvalue sums wt over
                ' the same rows.
                Amt2 = Amt2 + 1
                If OrderType = "C" Then
                    LiNeC = LiNeC + 1
                    ' The amount is rounded to whole units for display. The date is written
                    ' day.month.year.
                    MyStr = Format(MyRec1.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(MyRec1.Item("RecIssNo") & "") & " - " & Format(Val(MyRec1.Item("Amt") & ""), "0")
                    ' Advance lines start from a fixed y of 465 and step 15 units per line. With
                    ' Sno 25 the first line is at 465+15+25 = 505.
                    LArea = New RectangleF(Lm1 + 5 + 60, 465 + LiNeC * 15 + Sno, 600, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                Else
                    LiNeC = LiNeC + 1
                    If Val(MyRec1.Item("Wt") & "") <> 0 Then
                        MyStr = Format(MyRec1.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(MyRec1.Item("RecIssNo") & "") & " - " & Format(Val(MyRec1.Item("Amt") & ""), "0") _
                                & " / " & Format(Val(MyRec1.Item("Rate") & ""), "0.00") _
                                & " / " & Format(Val(MyRec1.Item("Wt") & ""), "0.000") & " gm"
                        LArea = New RectangleF(Lm1 + 5 + 60, 465 + LiNeC * 15 + Sno, 600, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                    Else
                        MyStr = Format(MyRec1.Item("Rdate"), "dd.MM.yyyy") & " / " & Trim(MyRec1.Item("RecIssNo") & "") & " - " & Format(Val(MyRec1.Item("Amt") & ""), "0")
                        LArea = New RectangleF(Lm1 + 5 + 60, 465 + LiNeC * 15 + Sno, 600, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                    End If

                End If
                tsalqty = Val(tsalqty) + Val(MyRec1.Item("Amt") & "")
                totsalesvalue = Val(totsalesvalue) + Val(MyRec1.Item("wt") & "")

            End While
            ' The compact layout always ends in one page.
            e.HasMorePages = False
        Else
            ' Letterhead layout. Codes not matched below draw no letterhead, but everything after
            ' it stays at the same fixed rows.
            FontL8 = New Font("Lucida Console", 8, FontStyle.Regular)
            ' The letterhead text depends on company code alone. Other code tests below have their
            ' own lists: the bill time, the exchange description rule, the approximate value and
            ' the signatures. Belonging to a letterhead group does not imply any of those.
            If Trim(UCase(compcode)) = "SRRA7" Then
                MyStr = "FIRST SAMPLE STORE"
                ' Letterhead rows step 15 units from y = 30. The later lines add 5 and 10 to open
                ' the spacing below the larger title font.
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)
                ' With Sno 30 the letterhead rows fall at y 30 for the title (row 0), 60 for the
                ' address (row 2), 80 for the phone (row 3 plus 5) and 100 for the GSTIN (row 4
                ' plus 10). The rule below, on row 6, lands at 6*15+30+10 = 130.
                LiNeC = LiNeC + 2

                MyStr = "1, Sample Street, Sample Town - 000 001."
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 1

                MyStr = "PH : 00000 00001, 00000 00002"
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 5, 675, 40)
                e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 1

                MyStr = "GSTIN : 00AAAAA0000A1Z1"
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 10, 675, 40)
                e.Graphics.DrawString(MyStr, FontB12, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 2

                ' Full-width rule from x 33 (Lm1 - 27) to 760. The same span is used for every
                ' divider on the slip.
                e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
            ElseIf Trim(UCase(compcode)) = "SRRB8" Or Trim(UCase(compcode)) = "SRRC7" Or Trim(UCase(compcode)) = "SRRD4" Or Trim(UCase(compcode)) = "SRRC9" Then

                MyStr = "SECOND SAMPLE STORE"
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 2

                MyStr = "2, Sample Road, Sample City - 000 002."
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 1

                MyStr = "CELL : 00000 00003"
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 5, 675, 40)
                e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 1

                MyStr = "GSTIN : 00BBBBB0000B1Z2"
                LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 10, 675, 40)
                e.Graphics.DrawString(MyStr, FontB12, Brushes.Black, LArea, StringF0)
                LiNeC = LiNeC + 2

                e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
            Else
                ' This list covers nine codes with one letterhead. The two branches after it each
                ' cover a single code. All of them reuse the positions traced above.
                If Trim(UCase(compcode)) = "SRRB2" Or Trim(UCase(compcode)) = "SRRD8" _
                    Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" _
                    Or Trim(UCase(compcode)) = "IIIII" Or Trim(UCase(compcode)) = "RRRRR" _
                    Or Trim(UCase(compcode)) = "JJJJJ" Or Trim(UCase(compcode)) = "SRRD9" Or Trim(UCase(compcode)) = "SRRB6" Then
                    MyStr = "THIRD SAMPLE STORE"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    MyStr = "3, Sample Lane, Sample Nagar - 000 003."
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "CELL : 00000 00004"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 5, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "GSTIN : 00CCCCC0000C1Z3"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 10, 675, 40)
                    e.Graphics.DrawString(MyStr, FontB12, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
                ElseIf Trim(UCase(compcode)) = "SRRP0" Then
                    MyStr = "FOURTH SAMPLE STORE"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    MyStr = "4, Sample Main Road, Sample Village - 000 004."
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "PH : 0000 - 000 0005, 00000 00006"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 5, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "GSTIN : 00DDDDD0000D1Z4"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 10, 675, 40)
                    e.Graphics.DrawString(MyStr, FontB12, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
                ElseIf Trim(UCase(compcode)) = "AEJ12" Then
                    ' This branch restarts at row 0, the same row the other letterheads begin on.
                    LiNeC = 0
                    MyStr = "FIFTH SAMPLE STORE"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    MyStr = "5, Sample Complex, Sample Port - 000 005."
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "PH : 0000 - 0000007"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 5, 675, 40)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 1

                    MyStr = "GSTIN : 00EEEEE0000E1Z5"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno + 10, 675, 40)
                    e.Graphics.DrawString(MyStr, FontB12, Brushes.Black, LArea, StringF0)
                    LiNeC = LiNeC + 2

                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)

                End If
            End If
            LiNeC = 6
            LiNeC = LiNeC + 4

            ' The issue number block begins on row 6, at y = 6*20+30 = 150. It sits to the right
            ' from x 500, level with the customer name.
            LiNeC = 2
            LiNeC = LiNeC + 4
            MyStr = "ISSUE NO"
            ' The label is at x 500, the colon at 600 and the value at 610. The DATE row below
            ' uses the same three columns.
            LArea = New RectangleF(Lm1 + 440, LiNeC * 20 + Sno, 100, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            MyStr = ":"
            LArea = New RectangleF(Lm1 + 440 + 100, LiNeC * 20 + Sno, 10, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            ' PrnBillNo is drawn as held, with no formatting, in a 100-wide box.
            MyStr = PrnBillNo
            LArea = New RectangleF(Lm1 + 440 + 110, LiNeC * 20 + Sno, 100, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)

            LiNeC = LiNeC + 1
            ' DATE sits one row lower, on row 7: y = 7*20+30 = 170.
            MyStr = "DATE"
            LArea = New RectangleF(Lm1 + 440, LiNeC * 20 + Sno, 100, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            MyStr = ":"
            LArea = New RectangleF(Lm1 + 440 + 100, LiNeC * 20 + Sno, 10, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            MyStr = PrnBillDate
            ' These codes also print the bill time after the date. The box is widened to 200 to
            ' fit it.
            If Trim(UCase(compcode)) = "SRRB8" Or Trim(UCase(compcode)) = "SRRC7" Or Trim(UCase(compcode)) = "SRRD4" Or Trim(UCase(compcode)) = "SRRC9" _
               Or Trim(UCase(compcode)) = "SRRB1" Or Trim(UCase(compcode)) = "SRRC4" Or Trim(UCase(compcode)) = "SRRB7" Then
                ' PrnBillUpTime is appended after a single space, as held.
                MyStr = MyStr & " " & PrnBillUpTime
            End If
            LArea = New RectangleF(Lm1 + 440 + 110, LiNeC * 20 + Sno, 200, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)

            ' The order line is on row 8, y = 190.
            LiNeC = LiNeC + 1

            ' The order number text is printed as given, on the row below the date.
            MyStr = StrOrderNo
            ' This box is 300 wide from x 500, so it reaches x 800, further right than the 760 end
            ' of the rules.
            LArea = New RectangleF(Lm1 + 440, LiNeC * 20 + Sno, 300, 20)
            e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
            LiNeC = 6

            ' The customer block starts from row 2. The +4 on a successful read puts the name on
            ' row 6, level with the issue number.
            LiNeC = 2
            ' Same lookup as the compact layout. Val turns a blank code into 0.
            MyRec1 = SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")) & "", MainCon)
            Sstring = ""
            If MyRec1.Read Then
                LiNeC = LiNeC + 4
                ' Here an empty salutation falls back to "Mr/Ms", so the line always has the
                ' "Salutation : Name" shape. The name itself is not trimmed.
                MyStr = IIf(Trim(MyRec1.Item("Salutation") & "") = "", "Mr/Ms", Trim(MyRec1.Item("Salutation") & "")) & " : " & MyRec1.Item("Cusname") & ""
                ' In this layout the customer block starts at x 65, against the left margin, while
                ' the issue block sits at x 500 on the same rows.
                LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 25)
                e.Graphics.DrawString(MyStr, FontB10, Brushes.Black, LArea, StringF)

                DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                MyStr = Trim(MyRec1.Item("Cof") & "")
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If

                MyStr = ""
                MyStr = Trim(MyRec1.Item("DoorNo") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Add1") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                MyStr = MyStr & Trim(MyRec1.Item("Add1") & "")
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("Add2") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("add3") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("add3") & "")
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = ""
                MyStr = Trim(MyRec1.Item("Area") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("City") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("City") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Pincode") & "") <> "" Then
                    MyStr = MyStr & "-"
                End If
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("Pincode") & "")
                If Trim(MyStr) <> "" And Trim(MyStr) <> "-" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("Cell") & "")
                If Trim(MyStr) <> "" And Trim(MyRec1.Item("Phone") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                MyStr = Trim(MyStr) & Trim(MyRec1.Item("Phone") & "")

                ' In this layout the phone line takes the next free row after the address and
                ' comes before GSTIN. The compact layout instead puts GSTIN first and the phone on
                ' fixed row 39.
                If Trim(MyStr) <> "" Then
                    LiNeC += 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontBT, Brushes.Black, LArea, StringF)
                End If
                MyStr = Trim(MyRec1.Item("GstNos") & "")
                If Trim(MyRec1.Item("GstNos") & "") <> "" Then
                    MyStr = "GSTIN : " & Trim(MyRec1.Item("GstNos") & "")
                End If

                If Trim(MyStr) <> "" And Trim(MyRec1.Item("PanNo") & "") <> "" Then
                    MyStr = MyStr & ", "
                End If
                If Trim(MyRec1.Item("PanNo") & "") <> "" Then
                    MyStr = MyStr & "PAN NO : " & Trim(MyRec1.Item("PanNo") & "")
                End If
                ' With every field filled, the block ends on row 12: name 6, Cof 7, door 8, street
                ' 9, area 10, phone 11, GSTIN 12. LiNeC is therefore at most 12 after this block.
                If Trim(MyStr) <> "" Then
                    LiNeC = LiNeC + 1
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 20 + Sno, 475, 20)
                    e.Graphics.DrawString(MyStr, FontB10, Brushes.Black, LArea, StringF)
                End If

            Else
                ' With no customer record LiNeC still moves by 4, as it does when a record is
                ' found. The table below then starts where it would for a customer with no address
                ' lines.
                LiNeC = LiNeC + 4
            End If
            ' Details holds the column texts of one output line, with slots 0 to 10. Each table
            ' reassigns the slots it joins, and what a slot holds changes from table to table, so
            ' read each join line to see which slots appear.
            Dim Details(10) As String
            ' The item table never starts above row 12, however few customer lines were printed,
            ' and three more rows are added before the first rule. That puts the rule at y =
            ' 15*15+30+10 = 265. From here rows are 15 units apart, while the customer block used
            ' 20, so the same LiNeC value sits higher on the page here.
            If LiNeC < 12 Then LiNeC = 12
            LiNeC = LiNeC + 1 + 2
            e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + (Sno + 10), 760, LiNeC * 15 + Sno + 10)
            DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
            Lo1 = 0
            OrderType = "C"

            ' OrderType was set to "C" just above, so this branch lays out the smith-issue table
            ' on 15-unit rows. Its Else holds a booking layout on 20-unit rows.
            If OrderType = "C" Or OrderType = "WT" Or OrderType = "SR" Then
                ' The smith-issue table is drawn only while SalesP is True. Once the exchange
                ' section has cleared it, later pages skip this table.
                If SalesP = True Then
                    '--------------------- Printing Order Smith Issue ---------------------

                    LiNeC += 1
                    MyStr = "ORDER SMITH ISSUE"
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 675, 40)
                    e.Graphics.DrawString(MyStr, FontTnr, Brushes.Black, LArea, StringF0)

                    DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)

                    LiNeC += 2
                    ' This rule is on row 18 (y 300), the headings on row 19 (y 315) and the
                    ' closing rule on row 20 (y 330). The first item therefore lands on row 21, y
                    ' 345.
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno, 760, LiNeC * 15 + Sno)
                    LiNeC += 1
                    MyStr = "QTY"
                    ' The columns are QTY at x 65 (50 wide), DESCRIPTION from x 120, and WEIGHT
                    ' right-aligned in the box from x 650 to 755.
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 50, 20)
                    e.Graphics.DrawString(MyStr, FontB9B, Brushes.Black, LArea, StringF)

                    MyStr = "DESCRIPTION"
                    LArea = New RectangleF(Lm1 + 5 + 55, LiNeC * 15 + Sno, 195, 20)
                    e.Graphics.DrawString(MyStr, FontB9B, Brushes.Black, LArea, StringF)

                    MyStr = "WEIGHT"
                    LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                    e.Graphics.DrawString(MyStr, FontB9B, Brushes.Black, LArea, StringFR)

                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno, 760, LiNeC * 15 + Sno)

                    LPos1 = 0
                    ' Rows run from StartLine to RowCount - 2, so the grid's last row is never
                    ' printed. Only rows with RecIss "R" are listed here, but every row moves
                    ' StartLine on.
                    For LPos1 = StartLine To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", LPos1).Value & "")) = "R" Then

                            MyStr = Trim(DataSalView.Item(0, StartLine).Value & "")
                            LiNeC += 1
                            ' Pieces go through Val, so a blank or text cell prints and adds 0.
                            Details(0) = Val(Trim(DataSalView.Item("Pieces", LPos1).Value & ""))

                            MyStr = Details(0)
                            LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 50, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                            Details(1) = Trim(DataSalView.Item("ItemName", LPos1).Value & "")

                            MyStr = Details(1)
                            ' The item name box runs 530 units from x 120 and ends at 650, where
                            ' the weight box begins. A long name wraps instead of running into the
                            ' weight, and only the lines that fit the 20-unit height are shown.
                            LArea = New RectangleF(Lm1 + 5 + 55, LiNeC * 15 + Sno, 530, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                            ' Weight is drawn as the grid's text, not reformatted, so "12.5"
                            ' prints as typed. The total row below is formatted to three decimals.
                            Details(6) = Trim(DataSalView.Item("Weight", LPos1).Value & "")
                            MyStr = Details(6)
                            LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)

                            MyStr = ""
                            If Trim(DataSalView.Item("Remarks", LPos1).Value & "") <> "" Then
                                MyStr = Trim(DataSalView.Item("Remarks", LPos1).Value & "")
                                ' Remarks are drawn one row below the item, in a 380 by 60 box
                                ' where they wrap. The single row added when the item finishes is
                                ' the only space kept for them.
                                LArea = New RectangleF(Lm1 + 5 + 55, (LiNeC + 1) * 15 + Sno, 380, 60)
                                e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                                If OrderType <> "C" Then LiNeC += 2
                            End If
                            ' These sums are not cleared in this method, so on a later page they
                            ' keep adding to what earlier pages gave. The total row therefore
                            ' covers every row printed so far, not just this page.
                            PrnSQty += Val(Trim(DataSalView.Item("Pieces", LPos1).Value & ""))
                            PrnSGrsWt += Val(Trim(DataSalView.Item("Weight", LPos1).Value & ""))
                            PrnSLessWt += Val(Trim(DataSalView.Item("LessWeight", LPos1).Value & ""))
                            PrnSNetWt += Val(Trim(DataSalView.Item("NetWeight", LPos1).Value & ""))
                            MyStr = ""
                            LiNeC += 1
                        End If
                        ' StartLine moves on for every grid row, whether printed or skipped. After
                        ' a page break the next call therefore resumes at the first row not yet
                        ' visited instead of printing the same rows again.
                        StartLine = StartLine + 1
                        ' Past row 52 (y = 52*15+30 = 810) the page ends at once. The row just
                        ' drawn counts as done because StartLine has already moved past it.
                        If LiNeC > 52 Then
                            e.HasMorePages = True
                            Return
                        End If
                    Next LPos1
                    ' This check also covers the case where the rows end exactly at the limit, so
                    ' the total block is pushed to the next page and not drawn below row 52.
                    If LiNeC > 52 Then
                        e.HasMorePages = True
                        Return
                    End If
                    ' The closing rule is drawn one row below the last item, lowered 10 units so
                    ' it sits between that item and the total row.
                    LiNeC = LiNeC + 1

                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)

                    LiNeC += 1
                    ' The quantity total goes through Val, so 3 prints as "3" and 2.5 as "2.5",
                    ' with no fixed decimals.
                    Details(0) = Val(PrnSQty)
                    MyStr = Details(0)
                    LArea = New RectangleF(Lm1 + 5, LiNeC * 15 + Sno, 50, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                    MyStr = "Total"
                    LArea = New RectangleF(Lm1 + 5 + 55, LiNeC * 15 + Sno, 530, 20)
                    e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)
                    ' Total weight is left blank when it sums to zero.
                    If Val(PrnSGrsWt) <> 0 Then
                        Details(7) = IIf(Val(PrnSGrsWt) = 0, "", Format(Val(PrnSGrsWt), "0.000"))
                        MyStr = Details(7)
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                    End If
                    MyStr = ""

                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)

                    ' The discount line appears only when PrnDiscount is non-zero.
                    If Val(PrnDiscount) <> 0 Then
                        LiNeC += 1

                        MyStr = "Discount"
                        ' Labels for the closing lines are drawn at x 500 in a 150-wide box. Their
                        ' figures use the same right-aligned weight box, so all closing figures
                        ' end at x 755.
                        LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                        Details(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                        MyStr = Details(7)
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                    End If

                    ' The tax lines, round off and final amount all sit inside this test. With
                    ' PrnTax = 0 no closing amount line is printed for this table.
                    If Val(PrnTax) <> 0 Then
                        LiNeC += 1

                        Details(6) = "CGST 1.5 %"
                        MyStr = Details(6)
                        LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                        ' Tax is printed as two equal halves of PrnTax. The 1.5 % in the label is
                        ' fixed text and takes no part in the sum. PrnTax = 300 shows 150.00 on
                        ' both the CGST and SGST lines, and a zero half prints blank.
                        Details(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        MyStr = Details(7)
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                        LiNeC += 1
                        Details(6) = "SGST 1.5 %"
                        MyStr = Details(6)
                        LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                        Details(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))
                        MyStr = Details(7)
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)

                        ' Round off prints with its own sign here, so PrnRndOff 0.40 shows 0.40.
                        ' It appears only inside the tax block, so a table without tax shows no
                        ' round off.
                        If Val(PrnRndOff) <> 0 Then
                            LiNeC += 1

                            Details(6) = "Round Off"
                            MyStr = Details(6)
                            LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                            Details(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))
                            MyStr = Details(7)
                            LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                        End If

                        ' Order Amount is shown when there is a discount or round off. Otherwise a
                        ' plain TOTAL line is shown.
                        If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                            LiNeC += 1

                            Details(6) = "Order Amount"
                            MyStr = Details(6)
                            LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                            ' Order Amount adds the round off and takes off the discount.
                            ' PrnTotalSal 10000, PrnRndOff 0.40 and PrnDiscount 100 give 9900.40.
                            ' A result of exactly zero prints blank.
                            Details(7) = IIf(Val(PrnTotalSal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotalSal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))
                            MyStr = Details(7)
                            LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)

                            LiNeC += 1
                            e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
                            ' TotPurchaseAmount is taken here from PrnTotal rather than
                            ' PrnTotalSal, with the same round-off and discount terms. The
                            ' exchange section below sets it again whenever it runs.
                            TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Else
                            LiNeC += 1

                            Details(6) = "TOTAL"
                            MyStr = Details(6)
                            LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                            ' This branch is reached only when both discount and round off are
                            ' zero, so the sum shown equals PrnTotalSal.
                            Details(7) = IIf(Val(PrnTotalSal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotalSal) + Val(PrnDiscount), "0.00"))
                            MyStr = Details(7)
                            LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                        End If
                    End If
                    ' This value adds the discount instead of taking it off. With 10000, 0.40 and
                    ' 100 it gives 10100.40. It is set whenever SalesP is True, even when the tax
                    ' block above printed nothing.
                    TotSalesAmount = Format(Val(PrnTotalSal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                End If
                Lo1 = 0
                '----------------------- Purchase Printing Start --------------------
                If SalesP = True Then
                    ' The exchange section reuses PrnAmount, PrnTax and PrnTotal for its own sums.
                    ' They are cleared once the smith-issue totals are printed so the exchange
                    ' totals start from zero.
                    PrnAmount = 0
                    PrnTax = 0
                    PrnTotal = 0
                End If

                If PURCHASE = True Then
                    ' SalesP is cleared before any exchange row is drawn. If this section spills
                    ' onto another page, the smith-issue table is not drawn again there.
                    SalesP = False
                    ' With SALES False the section is titled PURCHASE, with the bill number and
                    ' date on the title line. With SALES True it is titled EXCHANGE alone. Both
                    ' drop one row, draw the title and rule off the row below.
                    If SALES = False Then
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        ' LSet pads or cuts the bill number text to 20 characters so the title
                        ' that follows starts at a fixed x.
                        MyStr = LSet("BillNo   : " & PrnBillNo, 20)
                        ' The bill number starts at x 65, the title at x 360 and the date at x
                        ' 660, all on one row.
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)

                        DrawFont = New Font("Lucida Console", 12, FontStyle.Bold)
                        MyStr = "PURCHASE"
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 300, LiNeC * 15 + Sno)

                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        ' RSet pads on the left to 23 characters, so in the fixed-pitch font the
                        ' date's last character falls at the same column whatever its length. Text
                        ' longer than 23 characters keeps only its first 23.
                        MyStr = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 600, LiNeC * 15 + Sno)

                        LiNeC = LiNeC + 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno, 760, LiNeC * 15 + Sno)
                    Else
                        '--------------------- Printing Exchange Header ----------------------
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)

                        DrawFont = New Font("Lucida Console", 12, FontStyle.Bold)
                        MyStr = "EXCHANGE"
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 300, LiNeC * 15 + Sno)
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        LiNeC = LiNeC + 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno, 760, LiNeC * 15 + Sno)
                    End If
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    ' The heading widths are 7, 24, 4, 14, 10, 10 and 13 with single spaces
                    ' between, an 88-character line. Data rows must use the same widths to stay
                    ' under their headings, and Lucida Console is fixed-pitch so characters line
                    ' up as columns. LSet and RSet cut longer values, so an item name over 24
                    ' characters is shortened.
                    Details(0) = LSet("Qty", 7)
                    Details(1) = LSet("Description", 24)
                    Details(2) = RSet("HSN", 4)
                    Details(6) = RSet("", 10)

                    Details(3) = RSet("Gross Wt", 14)
                    Details(4) = RSet("Less Wt", 10)
                    Details(5) = RSet("Net Wt", 10)
                    Details(7) = RSet("Amount", 13)

                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)
                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    LiNeC = LiNeC + 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno, 760, LiNeC * 15 + Sno)
                    ' PrnTax is cleared on every pass through this section. PrnAmount and PrnTotal
                    ' are cleared only while SalesP is still True, that is, on the pass that
                    ' follows the smith-issue totals.
                    PrnTax = 0
                    ' When there is also a sale on the bill, its discount and round off have
                    ' already been shown above. They are cleared so the exchange bill amount does
                    ' not take them off a second time. With no sale, the values already set are
                    ' applied to the exchange.
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' Exchange rows are taken from StartLinePur, kept apart from StartLine, so
                    ' both tables can resume separately after a page break. Only RecIss "R" rows
                    ' are printed.
                    For Mpos1 As Integer = StartLinePur To DataSalView.RowCount - 2

                        If UCase(Trim(DataSalView.Item("RecIss", Mpos1).Value & "")) = "R" Then
                            ' Rows with BillType "SR" leave the less-weight column blank. Other
                            ' rows show Wastage there, and Wastage is summed into PrnPLessWt
                            ' whatever the BillType.
                            If UCase(Trim(DataSalView.Item("BillType", Mpos1).Value & "")) = "SR" Then
                                Details(4) = RSet("", 10)
                            Else
                                Details(4) = RSet(Trim(DataSalView.Item("Wastage", Mpos1).Value & ""), 10)
                            End If

                            MyStr = Trim(DataSalView.Item(0, StartLinePur).Value & "")


                            ' Pieces goes through Val and is left-aligned in 7 characters, so "2"
                            ' becomes "2" plus six spaces and a blank cell becomes "0".
                            Details(0) = LSet(Val(Trim(DataSalView.Item("Pieces", Mpos1).Value & "")), 7)

                            ' For these codes a non-empty ItemName is printed, and the worn-out
                            ' gold or silver label is used only when the name is blank. For all
                            ' other codes, metal G or S always prints the label and the item name
                            ' is ignored.
                            If Trim(UCase(compcode)) = "SRRB8" Or Trim(UCase(compcode)) = "SRRC7" Or Trim(UCase(compcode)) = "SRRD4" Or Trim(UCase(compcode)) = "SRRC9" _
                               Or Trim(UCase(compcode)) = "SRRB1" Or Trim(UCase(compcode)) = "SRRC4" Or Trim(UCase(compcode)) = "SRRB7" _
                               Or Trim(UCase(compcode)) = "SRRB2" Or Trim(UCase(compcode)) = "SRRD8" Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" _
                               Or Trim(UCase(compcode)) = "IIIII" Or Trim(UCase(compcode)) = "RRRRR" Or Trim(UCase(compcode)) = "JJJJJ" Or Trim(UCase(compcode)) = "SRRD9" _
                               Or Trim(UCase(compcode)) = "SRRB6" Or Trim(UCase(compcode)) = "SRRP0" Or Trim(UCase(compcode)) = "SRRV0" Or Trim(UCase(compcode)) = "SRR11" Then
                                If Trim(DataSalView.Item("ItemName", Mpos1).Value & "") <> "" Then
                                    Details(1) = LSet(Trim(DataSalView.Item("ItemName", Mpos1).Value & ""), 24)
                                ElseIf Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "G" Then
                                    Details(1) = LSet("WORN OUT GOLD", 24)
                                ElseIf Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "S" Then
                                    Details(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    Details(1) = LSet(Trim(DataSalView.Item("ItemName", Mpos1).Value & ""), 24)
                                End If
                            Else
                                If Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "G" Then
                                    Details(1) = LSet("WORN OUT GOLD", 24)
                                ElseIf Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "S" Then
                                    Details(1) = LSet("WORN OUT SILVER", 24)
                                Else
                                    Details(1) = LSet(Trim(DataSalView.Item("ItemName", Mpos1).Value & ""), 24)
                                End If
                            End If

                            ' Every exchange row shows 7106 in the HSN column, whatever its metal.
                            Details(2) = RSet("7106", 4)
                            Details(6) = RSet("", 10)
                            ' Weight, net weight and amount are the grid's text as typed,
                            ' right-aligned in their columns. The TOTAL row below reformats its
                            ' sums to three and two decimals.
                            Details(3) = RSet(Trim(DataSalView.Item("Weight", Mpos1).Value & ""), 14)
                            Details(5) = RSet(Trim(DataSalView.Item("NetWeight", Mpos1).Value & ""), 10)
                            Details(7) = RSet(Trim(DataSalView.Item("Amount", Mpos1).Value & ""), 13)

                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)

                            ' Each printed row adds its Amount, Total and Tax cells to the
                            ' exchange sums, and its pieces and weights to the PrnP* totals. These
                            ' are separate from the PrnS* totals used by the smith-issue table.
                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Mpos1).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Mpos1).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Mpos1).Value & ""))
                            PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", Mpos1).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", Mpos1).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", Mpos1).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", Mpos1).Value & ""))

                            ' Unlike the smith-issue loop, nothing stops the page mid-loop here.
                            ' Every remaining received row is drawn before the row-40 limit is
                            ' tested.
                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                        End If
                        StartLinePur = StartLinePur + 1
                    Next Mpos1

                    '------- Total -------
                    If LiNeC > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
                    ' The less-weight total is the sum of Wastage, matching what each row showed.
                    Details(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)

                    MyStr = ""

                    ' The TOTAL row uses the same 7, 24, 4, 14, 10, 10 and 13 widths as the item
                    ' rows. Quantity, gross weight, wastage, net weight and PrnAmount each sit
                    ' under their own heading.
                    Details(0) = LSet(Val(PrnPQty), 7)
                    Details(1) = LSet("TOTAL", 24)
                    Details(2) = RSet("", 4)
                    Details(6) = RSet("", 10)
                    Details(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    Details(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    Details(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)

                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)

                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)

                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)

                    ' The blank slots now take widths 4, 24, 7, 14 and 10, so the label in
                    ' Details(6) starts after 64 characters. A 10-character label, a space and the
                    ' 13-wide figure then end at character 88, the right edge of the Amount
                    ' heading: 64+10+1+13 = 88.
                    Details(0) = LSet("", 4)
                    Details(1) = LSet("", 24)
                    Details(2) = RSet("", 7)
                    Details(3) = RSet("", 14)
                    Details(4) = RSet("", 10)
                    Details(5) = RSet("", 10)
                    Details(6) = LSet("", 10)
                    ' CGST, SGST and a Total line print only when the exchange rows carried tax.
                    ' Without tax, nothing follows the TOTAL row except the discount, round-off
                    ' and bill-amount lines.
                    If Val(PrnTax) <> 0 Then
                        LiNeC += 1

                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(3) = LSet("", 21)
                        Details(4) = RSet("", 1)
                        Details(5) = RSet("", 1)
                        Details(6) = LSet("CGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        ' This line also joins Details(5), so Details(3) to Details(5) are set to
                        ' 21, 1 and 1 characters here. The label still starts at character 64, the
                        ' same column as the Total, Discount and BillAmount lines that leave
                        ' Details(5) out: 4+1+24+1+7+1+14+1+10+1 = 64.
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                        LiNeC = LiNeC + 1
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(3) = LSet("", 21)
                        Details(4) = RSet("", 1)
                        Details(5) = RSet("", 1)
                        Details(6) = LSet("SGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        ' This Total shows PrnTotal, the sum of each row's Total cell. The TOTAL
                        ' row above showed PrnAmount, the sum of the Amount cells. With tax on the
                        ' rows the two differ by that tax.
                        Details(6) = LSet("Total", 10)
                        Details(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    End If

                    ' The discount prints as a positive figure, and only when it is non-zero.
                    ' After a sale on the same bill it was cleared above, so it does not print
                    ' here.
                    If Val(PrnDiscount) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        Details(6) = LSet("Discount", 10)
                        Details(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    End If

                    If Val(PrnRndOff) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        Details(6) = LSet("Round Off", 10)
                        ' Round off is printed with its sign flipped, to match the bill amount
                        ' below where it is subtracted. PrnRndOff 0.40 prints as -0.40.
                        Details(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    End If

                    ' The bill amount and its words line print only when there is a discount or a
                    ' round off. Otherwise the TOTAL row and the tax lines are the last figures in
                    ' this section.
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        Details(6) = LSet("BillAmount", 10)
                        ' The exchange bill amount takes off both round off and discount. PrnTotal
                        ' 20000, PrnRndOff 0.40 and PrnDiscount 50 give 19949.60. The same figure
                        ' is kept in TotPurchaseAmount for the amount in words.
                        Details(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                        LiNeC += 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 15 + Sno + 10, 760, LiNeC * 15 + Sno + 10)
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            ' The amount in words is always written for a positive whole number. A
                            ' negative total is flipped first and Format "0" rounds to whole
                            ' units, so -1234.60 is written as 1235. A zero total gives a blank
                            ' field 74 characters wide.
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Details(0) = LSet("", 74)
                        End If
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    Else
                        ' With no discount or round off, this comes to PrnTotal alone. PrnTotal
                        ' 20000 gives "20000.00".
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Details(0) = LSet("", 74)
                        End If
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)

                    End If
                    ' The amount is cleared once the words line has been built from it.
                    TotPurchaseAmount = 0

                    ' Payment rows come from DataColl, every row except its last. The label is
                    ' right-aligned to 32 characters after 42 blank characters
                    ' (4+1+13+1+7+1+14+1), so it ends at character 74. The amount then ends at
                    ' character 88, under the exchange Amount column. Nothing here checks the page
                    ' bottom.
                    For Mposn As Integer = 0 To DataColl.RowCount - 2

                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 13)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        MyStr = Trim(DataColl.Item(0, 0).Value & "")

                        ' RSet keeps only the first 32 characters of a longer Details text. The
                        ' CASH and ORDER tests below trim the padded text before comparing.
                        Details(6) = RSet(Trim(DataColl.Item("Details", Mposn).Value & ""), 32)
                        ' Rows with RecIss "R" print their amount with the sign flipped, so
                        ' Amounts 5000 prints as -5000.00; other rows print the stored text as it
                        ' stands. A "CASH" row is relabelled TO PAY when it is R and CASH RECEIVED
                        ' otherwise. "ORDER" becomes ORDER ADVANCE either way. The match ignores
                        ' case and surrounding spaces.
                        If UCase(Trim(DataColl.Item("RecIss", Mposn).Value & "")) = "R" Then
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("TO PAY", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(Details(6))) = "ORDER" Then
                                Details(6) = RSet("ORDER ADVANCE", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn).Value & "")) * -1, "0.00"), 13)
                            Else
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(Details(6))) = "ORDER" Then
                                Details(6) = RSet("ORDER ADVANCE", 32)
                            End If

                            ' Amounts for rows that are not "R" are the cell text as typed. A
                            ' blank cell prints as blank, not 0.00.
                            Details(7) = RSet(Trim(DataColl.Item("Amounts", Mposn).Value & ""), 13)
                        End If
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                    Next Mposn
                    ' PURCHASE is cleared once the payments are printed, so a later call skips the
                    ' exchange section.
                    PURCHASE = False

                Else
                    ' These codes show an approximate value, and only when OAppValue is non-zero.
                    ' The label is drawn as fixed-width text and the figure sits in the weight
                    ' column.
                    If Trim(UCase(compcode)) = "SRRV0" Or Trim(UCase(compcode)) = "SRR11" Or Trim(UCase(compcode)) = "DDDDD" Then
                        ' OAppValue goes through Val, so a blank or non-numeric value counts as
                        ' zero and the line is skipped.
                        If Val(OAppValue) <> 0 Then
                            Details(0) = LSet("", 4)
                            Details(1) = LSet("", 13)
                            Details(2) = RSet("", 7)
                            Details(3) = RSet("", 14)
                            Details(4) = RSet("", 10)
                            Details(5) = RSet("", 10)
                            MyStr = ""
                            Details(6) = RSet("Approximate Value ", 32)
                            Details(7) = RSet(Format(Val(OAppValue), "0.00"), 13)
                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(6)

                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)
                            ' Trim removes RSet's padding, so the right edge of the box, not
                            ' leading spaces, decides where the figure ends.
                            MyStr = Trim(Details(7))
                            LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                            e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                            MyStr = ""
                        End If
                    End If
                    ' When there is no exchange, the payment rows are drawn here instead. Each
                    ' row's label is drawn as fixed-width text and its amount is placed separately
                    ' in the right-aligned figure box.
                    For Mposn As Integer = 0 To DataColl.RowCount - 2

                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 13)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        MyStr = Trim(DataColl.Item(0, 0).Value & "")

                        Details(6) = RSet(Trim(DataColl.Item("Details", Mposn).Value & ""), 32)
                        ' In this layout only "CASH" is relabelled. An "ORDER" row keeps the text
                        ' from its Details cell.
                        If UCase(Trim(DataColl.Item("RecIss", Mposn).Value & "")) = "R" Then
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("TO PAY", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn).Value & "")) * -1, "0.00"), 13)
                            Else
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Details(7) = RSet(Trim(DataColl.Item("Amounts", Mposn).Value & ""), 13)
                        End If
                        ' The text line ends at the label, which runs from after character 42 to
                        ' character 74. The amount is not part of this string.
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(6)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 15 + Sno)

                        ' The amount goes in the same right-aligned box as the weight column (x
                        ' 650 to 755) so it lines up with the smith-issue figures above. The label
                        ' is drawn separately as fixed-width text.
                        MyStr = Trim(Details(7))
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)
                        MyStr = ""
                    Next Mposn
                End If

                Dim BalAmt As Double = 0
                Dim TotBalAmt As Double = 0

                If OrderType = "C" Then
                    If Val(BalAmt) <> 0 Then
                        LiNeC += 1
                        MyStr = "Balance"
                        LArea = New RectangleF(Lm1 + 5 + 435, LiNeC * 15 + Sno, 150, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringF)

                        If Trim(UCase(compcode)) = "SRRV0" Or Trim(UCase(compcode)) = "SRR11" Or Trim(UCase(compcode)) = "DDDDD" Then

                            If Val(OAppValue) <> 0 Then
                                Details(7) = IIf(Val(OAppValue) - Val(BalAmt) = 0, "Nil", Format(Val(OAppValue) - Val(BalAmt), "0.00"))
                            Else
                                Details(7) = IIf(Val(TotSalesAmount) - (Val(BalAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(BalAmt) + Val(TotPurchaseAmount)), "0.00"))
                            End If
                        Else
                            Details(7) = IIf(Val(TotSalesAmount) - (Val(BalAmt) + Val(TotPurchaseAmount)) = 0, "Nil", Format(Val(TotSalesAmount) - (Val(BalAmt) + Val(TotPurchaseAmount)), "0.00"))
                        End If
                        MyStr = Details(7)
                        LArea = New RectangleF(Lm1 + 5 + 585, LiNeC * 15 + Sno, 105, 20)
                        e.Graphics.DrawString(MyStr, FontB9, Brushes.Black, LArea, StringFR)

                    End If
                Else
                    LiNeC = LiNeC + 1
                End If

                ' The signature lines go at fixed row 48 on the 20-unit scale (y = 48*20+30 =
                ' 990), wherever the content above ended. They are placed at x 55 and 600.
                If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRI0" _
                    Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRR83" Or Trim(UCase(compcode)) = "SRRL0" _
                    Or Trim(UCase(compcode)) = "SRRB8" Or Trim(UCase(compcode)) = "SRRC7" Or Trim(UCase(compcode)) = "SRRD4" Or Trim(UCase(compcode)) = "SRRC9" _
                    Or Trim(UCase(compcode)) = "SRRB7" Or Trim(UCase(compcode)) = "SRRB2" Or Trim(UCase(compcode)) = "SRRD8" Or Trim(UCase(compcode)) = "SRRE5" Or Trim(UCase(compcode)) = "SRRE1" _
                    Or Trim(UCase(compcode)) = "IIIII" Or Trim(UCase(compcode)) = "RRRRR" Or Trim(UCase(compcode)) = "JJJJJ" Or Trim(UCase(compcode)) = "SRRD9" _
                    Or Trim(UCase(compcode)) = "SRRB6" Or Trim(UCase(compcode)) = "SRRP0" Then
                    LiNeC = 48
                    MyStr = "Receiver Signature"
                    e.Graphics.DrawString(MyStr, FontB11B, Brushes.Black, 55, (LiNeC * 20 + Sno))
                    MyStr = "Staff Signature"
                    e.Graphics.DrawString(MyStr, FontB11B, Brushes.Black, 600, (LiNeC * 20 + Sno))
                End If
                ' This page ends the job once the signatures are placed.
                e.HasMorePages = False
            Else
                ' This layout uses 20-unit rows throughout (LiNeC*20+Sno), so a given row count
                ' reaches further down the page than the 15-unit rows above. The booking table is
                ' drawn only while SalesP is True.
                If SalesP = True Then
                    '--------------------- Printing Sales Header ---------------------
                    MyStr = "ORDER BOOKING"
                    DrawFont = New Font("Lucida Console", 12, FontStyle.Bold)
                    ' The title is drawn at x 310, on the row left by the table start. Row 15
                    ' gives y = 15*20+30 = 330, below the rule drawn at 265.
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 250, LiNeC * 20 + Sno)
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno, 760, LiNeC * 20 + Sno)
                    Details(0) = LSet("Qty", 7)
                    Details(1) = LSet("Description", 24)
                    Details(2) = RSet("HSN", 4)
                    Details(6) = RSet("Gross Wt", 14)
                    Details(3) = RSet("Wast", 10)
                    Details(4) = RSet("Rate", 10)
                    Details(7) = RSet("Amount", 13)

                    ' The joined order is Qty, Description, HSN, Gross Wt, Wast, Rate, Amount,
                    ' from slots 0, 1, 2, 6, 3, 4 and 7. In this table slot 6 is the gross-weight
                    ' column and slot 5 is never joined.
                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(6) & " " & Details(3) & " " & Details(4) & " " & Details(7)
                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno, 760, LiNeC * 20 + Sno)

                    LPos11 = 0
                    For LPos11 = StartLine To DataSalView.RowCount - 2

                        ' Only rows whose RecIss is not "R" go into this table. Received rows are
                        ' left to the exchange table further down.
                        If UCase(Trim(DataSalView.Item("RecIss", LPos11).Value & "")) <> "R" Then

                            ' Sno goes through Val, so a blank counts as 0. Sno 0 marks a main
                            ' item row. Any other value is a sub-row, which prints only when
                            ' DiaStone is "D".
                            If Val(Trim(DataSalView.Item("Sno", LPos11).Value & "")) = 0 Then

                                MyStr = Trim(DataSalView.Item(0, StartLine).Value & "")


                                Details(0) = LSet(Val(Trim(DataSalView.Item("Pieces", LPos11).Value & "")), 7)

                                Details(1) = LSet(Trim(DataSalView.Item("ItemName", LPos11).Value & ""), 24)

                                ' Each booking row shows 7113 in the HSN column. For four codes,
                                ' metal "S" with SubCode 529 switches it to 7104, and metal "G"
                                ' with SubCode 300 switches it to 7118.
                                Details(2) = RSet("7113", 4)

                                If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then

                                    If UCase(Trim(DataSalView.Item("Metal", LPos11).Value & "")) = "S" And Val(Trim(DataSalView.Item("SubCode", LPos11).Value & "")) = 529 Then
                                        Details(2) = RSet("7104", 4)
                                    ElseIf UCase(Trim(DataSalView.Item("Metal", LPos11).Value & "")) = "G" And Val(Trim(DataSalView.Item("SubCode", LPos11).Value & "")) = 300 Then
                                        Details(2) = RSet("7118", 4)
                                    End If

                                End If

                                Details(6) = RSet(Trim(DataSalView.Item("Weight", LPos11).Value & ""), 14)

                                Details(4) = RSet(Trim(DataSalView.Item("Wastage", LPos11).Value & ""), 10)

                                If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then

                                    Lo1 = Val(Val(Val(DataSalView.Item("Wastage", LPos11).Value & "") * Val(DataSalView.Item("Rate", LPos11).Value & "")) + Val(DataSalView.Item("MakCharge", LPos11).Value & "")) - Val(DataSalView.Item("Discount", LPos11).Value & "")
                                Else
                                    Lo1 = Val(Val(Val(DataSalView.Item("Wastage", LPos11).Value & "") * Val(DataSalView.Item("Rate", LPos11).Value & "")) + Val(DataSalView.Item("MakCharge", LPos11).Value & "")) - Val(DataSalView.Item("Discount", LPos11).Value & "")
                                End If

                                If Val(Trim(DataSalView.Item("Weight", LPos11).Value & "")) < 8.5 Or UCase(Trim(DataSalView.Item("Metal", LPos11).Value & "")) <> "G" Then

                                    Details(5) = RSet(Format(Val(Lo1), "0.00"), 10)
                                Else
                                    Lo1 = Val(Lo1) / Val(Val(DataSalView.Item("Weight", LPos11).Value & "") * Val(DataSalView.Item("Rate", LPos11).Value & ""))
                                    Lo1 = Format(Val(Lo1) * 100, "0.00")
                                    Details(5) = RSet(Format(Val(Lo1), "0.00") & "%", 10)

                                End If
                                Details(5) = Space(10)


                                ' Details(4) now takes the rate, replacing the wastage set above,
                                ' and Details(3) takes the wastage. This matches the Wast and Rate
                                ' headings in the joined order.
                                Details(4) = RSet(Trim(DataSalView.Item("Rate", LPos11).Value & ""), 10)

                                Details(3) = RSet(Trim(DataSalView.Item("Wastage", LPos11).Value & ""), 10)

                                If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then

                                    Details(7) = RSet(Trim(DataSalView.Item("Amount", LPos11).Value & ""), 13)
                                Else
                                    Details(7) = RSet(Trim(DataSalView.Item("Amount", LPos11).Value & ""), 13)
                                End If
                                MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(6) & " " & Details(3) & " " & Details(4) & " " & Details(7)

                                ' Booking rows add to PrnAmount, PrnTotal and PrnTax as well as
                                ' the PrnS* totals. The smith-issue table adds only to the PrnS*
                                ' totals.
                                PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", LPos11).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", LPos11).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", LPos11).Value & ""))
                                PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", LPos11).Value & ""))
                                PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", LPos11).Value & ""))
                                PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", LPos11).Value & ""))
                                PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", LPos11).Value & ""))

                                ' Each item takes one 20-unit row. A charge line and a remarks
                                ' line each add one more row when present.
                                LiNeC = LiNeC + 1
                                DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                                e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                                MyStr = ""

                                ' When MakCharge is non-zero, the first non-zero of MCPCS, MCGM,
                                ' MCFIX and MCPER is shown, tested in that order. MakCharge 200
                                ' with MCPCS 0 and MCGM 50 gives "MC PER GM 50.00". If all four
                                ' are zero, "MC" prints alone.
                                If Val(Trim(DataSalView.Item("MakCharge", LPos11).Value & "")) <> 0 Then
                                    MyStr = "MC "
                                    If Val(Trim(DataSalView.Item("MCPCS", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "PER PCS " & Format(Val(Trim(DataSalView.Item("MCPCS", LPos11).Value & "")), "0.00")

                                    ElseIf Val(Trim(DataSalView.Item("MCGM", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "PER GM " & Format(Val(Trim(DataSalView.Item("MCGM", LPos11).Value & "")), "0.00")

                                    ElseIf Val(Trim(DataSalView.Item("MCFIX", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "FIX " & Format(Val(Trim(DataSalView.Item("MCFIX", LPos11).Value & "")), "0.00")
                                    ElseIf Val(Trim(DataSalView.Item("MCPER", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & Format(Val(Trim(DataSalView.Item("MCPER", LPos11).Value & "")), "0.00") & " %"
                                    End If
                                End If


                                ' Hallmark charges follow the same first-non-zero order and are
                                ' joined to the MC text by two spaces, for example "MC PER GM
                                ' 50.00  HM FIX 45.00".
                                If Val(Trim(DataSalView.Item("Hm", LPos11).Value & "")) <> 0 Then
                                    If Trim(MyStr) <> "" Then MyStr = MyStr & "  "
                                    MyStr = MyStr & "HM "

                                    If Val(Trim(DataSalView.Item("HMPCS", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "PER PCS "
                                        MyStr = MyStr & Format(Val(Trim(DataSalView.Item("HMPCS", LPos11).Value & "")), "0.00")

                                    ElseIf Val(Trim(DataSalView.Item("HMGM", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "PER GM "
                                        MyStr = MyStr & Format(Val(Trim(DataSalView.Item("HMGM", LPos11).Value & "")), "0.00")
                                    ElseIf Val(Trim(DataSalView.Item("HMFIX", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & "FIX "
                                        MyStr = MyStr & Format(Val(Trim(DataSalView.Item("HMFIX", LPos11).Value & "")), "0.00")
                                    ElseIf Val(Trim(DataSalView.Item("HMPER", LPos11).Value & "")) <> 0 Then
                                        MyStr = MyStr & Format(Val(Trim(DataSalView.Item("HMPER", LPos11).Value & "")), "0.00") & " %"
                                    End If

                                End If

                                ' OTHERS is added last with two decimals, after another two-space
                                ' gap when earlier charges are present.
                                If Val(Trim(DataSalView.Item("OTHERS", LPos11).Value & "")) <> 0 Then
                                    If Trim(MyStr) <> "" Then MyStr = MyStr & "  "
                                    MyStr = MyStr & "OTHERS "
                                    MyStr = MyStr & Format(Val(Trim(DataSalView.Item("OTHERS", LPos11).Value & "")), "0.00")
                                End If

                                If Trim(MyStr) <> "" Then
                                    LiNeC += 1
                                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                                    ' Eight leading spaces move the text past the 7-character Qty
                                    ' column and its separator, so it starts under Description.
                                    e.Graphics.DrawString(Space(8) & MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                                End If
                                MyStr = ""

                                ' Remarks get their own row, drawn at a point with no box. A long
                                ' remark is not wrapped and runs on to the right.
                                If Trim(DataSalView.Item("Remarks", LPos11).Value & "") <> "" Then
                                    MyStr = Trim(DataSalView.Item("Remarks", LPos11).Value & "")

                                    LiNeC += 1
                                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                                    e.Graphics.DrawString(Space(8) & MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                                End If
                                MyStr = ""
                            Else
                                ' A sub-row marked "D" prints only its item name and amount in the
                                ' description column, with every other column blank.
                                If UCase(Trim(DataSalView.Item("DiaStone", LPos11).Value & "")) = "D" Then
                                    Details(0) = LSet("", 7)

                                    ' ItemName and Amount are joined by one space and then cut to
                                    ' 24 characters, so a long name can push the amount past the
                                    ' cut.
                                    Details(1) = LSet(Trim(DataSalView.Item("ItemName", LPos11).Value & "") & " " & Trim(DataSalView.Item("Amount", LPos11).Value & ""), 24)

                                    Details(2) = RSet("", 4)
                                    Details(6) = RSet("", 14)
                                    Details(4) = RSet("", 10)


                                    Details(5) = RSet("", 10)

                                    Details(4) = RSet("", 10)

                                    Details(3) = RSet("", 10)
                                    Details(7) = RSet("", 13)
                                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(6) & " " & Details(3) & " " & Details(4) & " " & Details(7)
                                    LiNeC += 1
                                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                                End If
                            End If
                        End If

                        ' StartLine moves on for each grid row, printed or not, so a later page
                        ' resumes at the first row not yet visited.
                        StartLine = StartLine + 1
                    Next LPos11

                    ' Only after the whole loop is the row checked against 40 (y = 40*20+30 =
                    ' 830). A long booking can pass that point before the page ends.
                    If LiNeC > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    LiNeC = LiNeC + 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)
                    MyStr = ""
                    ' The TOTAL row puts gross weight under Gross Wt, the less-weight sum in slot
                    ' 3 under Wast, and the net-weight sum in slot 4 under Rate. PrnAmount goes
                    ' under Amount and prints blank when it is zero.
                    Details(0) = LSet(Val(PrnSQty), 7)

                    Details(1) = LSet("TOTAL", 24)
                    Details(2) = RSet("", 4)
                    Details(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                    Details(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                    Details(5) = RSet("", 10)
                    Details(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)

                    If Trim(UCase(compcode)) = "SRR69" Or Trim(UCase(compcode)) = "SRR70" Or Trim(UCase(compcode)) = "SRR87" Or Trim(UCase(compcode)) = "SRR88" Then
                        Details(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)

                    Else
                        Details(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    End If

                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(6) & " " & Details(3) & " " & Details(4) & " " & Details(7)
                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)

                    Details(0) = LSet("", 4)
                    Details(1) = LSet("", 24)
                    Details(2) = RSet("", 7)
                    Details(3) = RSet("", 14)
                    Details(4) = RSet("", 10)
                    Details(5) = RSet("", 10)

                    Details(6) = LSet("", 10)
                    ' In this layout the discount prints before the tax lines. Round off and the
                    ' bill amount appear only inside the tax block below.
                    If Val(PrnDiscount) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        Details(6) = LSet("Discount", 10)
                        Details(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    End If
                    If Val(PrnTax) <> 0 Then
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        ' Slot 3 here is 14 characters, so the label still starts after 64
                        ' characters: 4+1+24+1+7+1+14+1+10+1.
                        Details(3) = LSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        Details(6) = LSet("CGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        LiNeC = LiNeC + 1


                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)

                        Details(2) = RSet("", 7)
                        Details(3) = LSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        Details(6) = LSet("SGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)

                        ' Round off prints with its own sign in the booking totals. PrnRndOff 0.40
                        ' shows 0.40.
                        If Val(PrnRndOff) <> 0 Then
                            Details(0) = LSet("", 4)
                            Details(1) = LSet("", 24)
                            Details(2) = RSet("", 7)
                            Details(3) = RSet("", 14)
                            Details(4) = RSet("", 10)
                            Details(5) = RSet("", 10)

                            Details(6) = LSet("Round Off", 10)
                            Details(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)

                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        End If

                        If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                            Details(0) = LSet("", 4)
                            Details(1) = LSet("", 24)
                            Details(2) = RSet("", 7)
                            Details(3) = RSet("", 14)
                            Details(4) = RSet("", 10)
                            Details(5) = RSet("", 10)

                            Details(6) = LSet("BillAmount", 10)

                            ' The bill amount adds round off and takes off the discount. PrnTotal
                            ' 10000, PrnRndOff 0.40 and PrnDiscount 100 give 9900.40. A result of
                            ' exactly zero prints blank.
                            Details(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                            LiNeC += 1
                            e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)
                            ' TotPurchaseAmount is set here from the booking bill amount. The
                            ' exchange section below sets it again when it runs.
                            TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Else
                            Details(0) = LSet("", 4)
                            Details(1) = LSet("", 24)
                            Details(2) = RSet("", 7)
                            Details(3) = RSet("", 14)
                            Details(4) = RSet("", 10)
                            Details(5) = RSet("", 10)

                            Details(6) = LSet("Total", 10)
                            ' This line is reached only when both discount and round off are zero,
                            ' so the figure equals PrnTotal.
                            Details(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)

                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)

                        End If
                    End If

                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")

                End If

                Lo1 = 0
                ' The booking sums are cleared so that the exchange section below starts its
                ' PrnAmount, PrnTax and PrnTotal from zero.
                If SalesP = True Then
                    PrnAmount = 0
                    PrnTax = 0
                    PrnTotal = 0
                End If

                If PURCHASE = True Then
                    ' SalesP is cleared before any exchange row is drawn, so a page break in the
                    ' exchange section does not draw the booking table again.
                    SalesP = False
                    ' The heading is the same as in the 15-unit layout: PURCHASE with bill number
                    ' and date when SALES is False, EXCHANGE alone otherwise. Here rows are 20
                    ' units apart.
                    If SALES = False Then
                        LiNeC = LiNeC + 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        MyStr = LSet("BillNo   : " & PrnBillNo, 20)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        DrawFont = New Font("Lucida Console", 12, FontStyle.Bold)
                        MyStr = "PURCHASE"
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 300, LiNeC * 20 + Sno)
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        MyStr = RSet("Date : " & PrnBillDate, 23)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 600, LiNeC * 20 + Sno)

                        LiNeC += 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno, 760, LiNeC * 20 + Sno)
                    Else
                        '--------------------- Printing Exchange Header ----------------------
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        DrawFont = New Font("Lucida Console", 12, FontStyle.Bold)
                        MyStr = "EXCHANGE"
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 300, LiNeC * 20 + Sno)
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Bold)
                        LiNeC += 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno, 760, LiNeC * 20 + Sno)

                    End If
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    ' The headings use the same 7, 24, 4, 14, 10, 10 and 13 widths as the exchange
                    ' table above, an 88-character line.
                    Details(0) = LSet("Qty", 7)
                    Details(1) = LSet("Description", 24)
                    Details(2) = RSet("HSN", 4)
                    Details(6) = RSet("", 10)

                    Details(3) = RSet("Gross Wt", 14)
                    Details(4) = RSet("Less Wt", 10)
                    Details(5) = RSet("Net Wt", 10)
                    Details(7) = RSet("Amount", 13)

                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)
                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    LiNeC = LiNeC + 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno, 760, LiNeC * 20 + Sno)
                    ' PrnTax is cleared on each pass through this section. When there is a sale on
                    ' the bill, its discount and round off are cleared too, so they are not taken
                    ' off the exchange amount a second time.
                    PrnTax = 0
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' Exchange rows resume from StartLinePur, kept apart from StartLine, and only
                    ' RecIss "R" rows are printed.
                    For Mpos1 As Integer = StartLinePur To DataSalView.RowCount - 2

                        If UCase(Trim(DataSalView.Item("RecIss", Mpos1).Value & "")) = "R" Then
                            If UCase(Trim(DataSalView.Item("BillType", Mpos1).Value & "")) = "SR" Then
                                Details(4) = RSet("", 10)
                            Else
                                Details(4) = RSet(Trim(DataSalView.Item("Wastage", Mpos1).Value & ""), 10)
                            End If

                            MyStr = Trim(DataSalView.Item(0, StartLinePur).Value & "")


                            Details(0) = LSet(Val(Trim(DataSalView.Item("Pieces", Mpos1).Value & "")), 7)

                            ' In this layout every code prints the worn-out gold or silver label
                            ' for metal "G" or "S". The item name prints only for other metals.
                            If Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "G" Then
                                Details(1) = LSet("WORN OUT GOLD", 24)
                            ElseIf Trim(UCase(DataSalView.Item("Metal", Mpos1).Value & "")) = "S" Then
                                Details(1) = LSet("WORN OUT SILVER", 24)
                            Else
                                Details(1) = LSet(Trim(DataSalView.Item("ItemName", Mpos1).Value & ""), 24)
                            End If

                            Details(2) = RSet("7106", 4)
                            Details(6) = RSet("", 10)
                            Details(3) = RSet(Trim(DataSalView.Item("Weight", Mpos1).Value & ""), 14)
                            Details(5) = RSet(Trim(DataSalView.Item("NetWeight", Mpos1).Value & ""), 10)
                            Details(7) = RSet(Trim(DataSalView.Item("Amount", Mpos1).Value & ""), 13)

                            MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)

                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", Mpos1).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", Mpos1).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", Mpos1).Value & ""))
                            PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", Mpos1).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", Mpos1).Value & ""))
                            PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", Mpos1).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", Mpos1).Value & ""))

                            LiNeC += 1
                            DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        End If
                        StartLinePur = StartLinePur + 1
                    Next Mpos1

                    '------- Total -------
                    If LiNeC > 40 Then
                        e.HasMorePages = True
                        Return
                    End If
                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)
                    ' The less-weight total is the sum of Wastage, as in the rows above.
                    Details(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)

                    MyStr = ""
                    Details(0) = LSet(Val(PrnPQty), 7)
                    Details(1) = LSet("TOTAL", 24)
                    Details(2) = RSet("", 4)
                    Details(6) = RSet("", 10)
                    Details(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    Details(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    Details(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)

                    MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(7)

                    LiNeC += 1
                    DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)

                    LiNeC += 1
                    e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)

                    Details(0) = LSet("", 4)
                    Details(1) = LSet("", 24)
                    Details(2) = RSet("", 7)
                    Details(3) = RSet("", 14)
                    Details(4) = RSet("", 10)
                    Details(5) = RSet("", 10)
                    Details(6) = LSet("", 10)
                    ' The CGST and SGST lines join slots 3 to 5 as 21, 1 and 1 characters, so
                    ' their labels line up with the Total, Discount and BillAmount labels that
                    ' leave slot 5 out.
                    If Val(PrnTax) <> 0 Then
                        LiNeC += 1

                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(3) = LSet("", 21)
                        Details(4) = RSet("", 1)
                        Details(5) = RSet("", 1)
                        Details(6) = LSet("CGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        LiNeC = LiNeC + 1
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(3) = LSet("", 21)
                        Details(4) = RSet("", 1)
                        Details(5) = RSet("", 1)
                        Details(6) = LSet("SGST 1.5 % ", 10)
                        Details(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(5) & " " & Details(6) & " " & Details(7)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        Details(6) = LSet("Total", 10)
                        Details(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)

                    End If
                    If Val(PrnDiscount) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        Details(6) = LSet("Discount", 10)
                        Details(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    End If

                    If Val(PrnRndOff) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        Details(6) = LSet("Round Off", 10)
                        ' Round off is flipped in the exchange totals, to match the bill amount
                        ' below that subtracts it. PrnRndOff 0.40 prints as -0.40.
                        Details(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)

                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    End If

                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        Details(6) = LSet("BillAmount", 10)

                        ' The exchange bill amount takes off both round off and discount. PrnTotal
                        ' 20000, PrnRndOff 0.40 and PrnDiscount 50 give 19949.60.
                        Details(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                        LiNeC += 1
                        e.Graphics.DrawLine(Pens.Gray, Lm1 + -27, LiNeC * 20 + Sno + 10, 760, LiNeC * 20 + Sno + 10)

                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")


                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)


                        ' The words are built from the bill amount rounded to whole units. A
                        ' negative amount is flipped first, and a zero amount gives a blank field
                        ' 74 characters wide.
                        If Val(TotPurchaseAmount) > 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            Details(0) = LSet("", 74)
                        End If


                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    Else
                        ' With no discount or round off, TotPurchaseAmount here equals PrnTotal.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 24)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)

                        If Val(TotPurchaseAmount) > 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            Details(0) = LSet("(" & CType(SKPer, SKINDIAN._SKINDIANFORMAT).NoToWord(Format((Val(TotPurchaseAmount) * -1), "0")) & ")", 74)
                        Else
                            Details(0) = LSet("", 74)
                        End If
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(4) & " " & Details(6) & " " & Details(7)
                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                    End If

                    ' Payment rows from DataColl are drawn as fixed-width text, with the amount
                    ' inside the string so that it ends at character 88. R rows print their amount
                    ' with the sign flipped, and CASH and ORDER are relabelled as in the 15-unit
                    ' layout.
                    For Mposn1 As Integer = 0 To DataColl.RowCount - 2


                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 13)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        MyStr = Trim(DataColl.Item(0, 0).Value & "")

                        Details(6) = RSet(Trim(DataColl.Item("Details", Mposn1).Value & ""), 32)
                        If UCase(Trim(DataColl.Item("RecIss", Mposn1).Value & "")) = "R" Then
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("TO PAY", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn1).Value & "")) * -1, "0.00"), 13)
                            ElseIf UCase(Trim(Details(6))) = "ORDER" Then
                                Details(6) = RSet("ORDER ADVANCE", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn1).Value & "")) * -1, "0.00"), 13)
                            Else
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn1).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("CASH RECEIVED", 32)
                            ElseIf UCase(Trim(Details(6))) = "ORDER" Then
                                Details(6) = RSet("ORDER ADVANCE", 32)
                            End If

                            Details(7) = RSet(Trim(DataColl.Item("Amounts", Mposn1).Value & ""), 13)
                        End If
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)

                    Next Mposn1
                    ' PURCHASE is cleared once the payments are drawn, so a later call skips the
                    ' exchange section.
                    PURCHASE = False
                Else
                    ' With no exchange, only "CASH" is relabelled here. An "ORDER" row keeps the
                    ' text from its Details cell.
                    For Mposn1 As Integer = 0 To DataColl.RowCount - 2


                        Details(0) = LSet("", 4)
                        Details(1) = LSet("", 13)
                        Details(2) = RSet("", 7)
                        Details(3) = RSet("", 14)
                        Details(4) = RSet("", 10)
                        Details(5) = RSet("", 10)
                        MyStr = Trim(DataColl.Item(0, 0).Value & "")

                        Details(6) = RSet(Trim(DataColl.Item("Details", Mposn1).Value & ""), 32)
                        If UCase(Trim(DataColl.Item("RecIss", Mposn1).Value & "")) = "R" Then
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("TO PAY", 32)
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn1).Value & "")) * -1, "0.00"), 13)
                            Else
                                Details(7) = RSet(Format(Val(Trim(DataColl.Item("Amounts", Mposn1).Value & "")) * -1, "0.00"), 13)
                            End If
                        Else
                            If UCase(Trim(Details(6))) = "CASH" Then
                                Details(6) = RSet("CASH RECEIVED", 32)
                            End If
                            Details(7) = RSet(Trim(DataColl.Item("Amounts", Mposn1).Value & ""), 13)
                        End If
                        ' The amount is part of the fixed-width string: 42 blank characters, a
                        ' 32-character label, a space and 13 characters, 88 in all.
                        MyStr = Details(0) & " " & Details(1) & " " & Details(2) & " " & Details(3) & " " & Details(6) & " " & Details(7)

                        LiNeC += 1
                        DrawFont = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(MyStr, DrawFont, Brushes.Black, Lm1 + 5, LiNeC * 20 + Sno)
                    Next Mposn1
                End If
                ' This layout draws no signature lines. The job ends on this page once the
                ' payments are drawn.
                LiNeC = 52
                e.HasMorePages = False
            End If

        End If
    End Sub

    End Class
