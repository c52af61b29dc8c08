' Prints one page of an order-delivery estimate from the rows of the DataSalView grid. The page
' has a shop header picked by company code, the gold and silver rates with bill number and date,
' and a customer block read from the Customer table. Below that come a table of issued items, a
' table of returned or exchanged items and the payment lines from DataColl. The handler keeps its
' place between pages through shared state (StartLine, the SalesP and PURCHASE flags and the Prn
' running totals), which it reads, adds into and resets. PrnSQty, PrnPQty and their weight totals
' are only ever added to here, so they must be zero before the first page is requested.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles each PrintPage request for SKPrint2. Every vertical position is a row counter times
    ''' a row height plus the top margin: y = SdbLy * 15 + Sdby for the tables, and SdbLy * 20 +
    ''' Sdby for the rate block, the customer block and the signatures. Returning with
    ''' e.HasMorePages set to True asks for another call, which restarts this whole method with the
    ''' shared fields as they were left.
    ''' </summary>
    Private Sub SKPrint2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint2.PrintPage

        ' Holds the text of whichever cell or label is drawn next. It is overwritten before every
        ' DrawString, so a value left here never carries over to the next draw.
        Dim cn As String = ""
        Dim PrnDiscFlag As Boolean = False
        Dim Namord As Double
        ' Sdby is the top margin (30) and Sdblx the left margin (60). SdbLy is the row counter
        ' that every section moves down, so a row at SdbLy 6 on the 15-point scale lands at 6 * 15
        ' + 30 = 120.
        Dim Sdby As Integer = 30
        Dim Sdblx As Integer = 60
        Dim SdbLy As Integer = 0
        ' ROW holds one printed row as text, one slot per column, and is sized to slots 0 to 10
        ' further down. The slot-to-column mapping differs by section: in the issued-items rows
        ' ROW(6) is gross weight, ROW(3) stone weight and ROW(4) net weight, while the purchase
        ' rows use ROW(3), ROW(4) and ROW(5) for gross, less and net.
        Dim ROW As String()

        Dim stFormat As StringFormat
        Dim RectF As System.Drawing.RectangleF
        Dim pn As Pen

        Dim k As Integer
        ' Receives the value-added percentage worked out for gold rows under the SRRV0 and SRR11
        ' company codes.
        Dim Dicun As Double

        ' Three alignments are used throughout: stFormat3 is left-aligned for text columns,
        ' stFormatEx is right-aligned so numbers line up on their right edge, and stFormat centres
        ' titles. LineLimit lays out only whole lines, so text taller than its box is dropped
        ' rather than cut through the middle of a line.
        Dim stFormat3 As StringFormat = New StringFormat
        stFormat3.Alignment = StringAlignment.Near
        stFormat3.FormatFlags = StringFormatFlags.LineLimit
        Dim stFormatEx As StringFormat = New StringFormat
        stFormatEx.Alignment = StringAlignment.Far
        stFormatEx.FormatFlags = StringFormatFlags.LineLimit
        stFormat = New StringFormat
        stFormat.Alignment = StringAlignment.Center
        stFormat.FormatFlags = StringFormatFlags.LineLimit
        RectF = New System.Drawing.RectangleF(80, 0, 150, 15)
        pn = New Pen(Drawing.Color.Black, 1)

        'FONTS USED
        Dim fn6 As New Font("BebasNeue-Bold", 6, FontStyle.Regular)
        Dim fnB6 As New Font("BebasNeue-Bold", 6, FontStyle.Bold)
        Dim fn8 As New Font("BebasNeue-Bold", 8, FontStyle.Regular)
        Dim fnB8 As New Font("BebasNeue-Bold", 8, FontStyle.Bold)
        Dim fn9 As New Font("BebasNeue-Bold", 9, FontStyle.Regular)
        Dim fnB9 As New Font("BebasNeue-Bold", 9, FontStyle.Bold)
        Dim fn10 As New Font("BebasNeue-Bold", 10, FontStyle.Regular)
        Dim fnB10 As New Font("BebasNeue-Bold", 10, FontStyle.Bold)
        Dim fn11 As New Font("BebasNeue-Bold", 11, FontStyle.Regular)
        Dim fnB11 As New Font("BebasNeue-Bold", 11, FontStyle.Bold)
        Dim fn12 As New Font("BebasNeue-Bold", 12, FontStyle.Regular)
        Dim fnB12 As New Font("BebasNeue-Bold", 12, FontStyle.Bold)
        Dim fn14 As New Font("BebasNeue-Bold", 14, FontStyle.Regular)
        Dim fnB14 As New Font("BebasNeue-Bold", 14, FontStyle.Bold)
        Dim fnT16B As New Font("Times New Roman", 16, FontStyle.Bold)

        ' fn is replaced with other sizes several times but the table text is drawn with the fn9
        ' family. fn1 is the small 8-point face used only for the TaxArray notes printed beside
        ' the summary lines.
        Dim fn As New Font("Lucida Console", 10, FontStyle.Bold)
        Dim blki As New SolidBrush(Color.Black)
        Dim fn1 As New Font("Lucida Console", 8, FontStyle.Regular)

        ' The company code is trimmed and upper-cased before comparing, so a stored value such as
        ' "srra7 " still picks this branch. A code that matches none of the branches draws no shop
        ' header at all, but the sections below restart at fixed rows, so nothing else on the page
        ' moves.
        If UCase(Trim(conset.compcode)) = "SRRA7" Then
            cn = "EXAMPLE STORE ONE"
            ' Each branch draws the same four centred lines across a 675-wide box starting at x =
            ' 65. Tracing the row counter: the name is at y = 30, the address at 2 * 15 + 30 = 60,
            ' the phone at 3 * 15 + 30 + 5 = 80 and the GSTIN at 4 * 15 + 30 + 10 = 100. The extra
            ' 5 and 10 leave room under the larger title font.
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            cn = "12, FIRST STREET, SAMPLE TOWN - 600 001."
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "PH : 90000 00001, 90000 00002"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 5, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "GSTIN : 00AAAAA0000A1Z1"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 10, 675, 40)
            e.Graphics.DrawString(cn, fn12, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            ' After the final += 2, SdbLy is 6, so the grey rule runs from x = 33 to 760 at y = 6
            ' * 15 + 30 + 10 = 130, under every header variant.
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)
        ElseIf UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Then
            cn = "EXAMPLE STORE TWO"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            cn = "34, SECOND STREET, SAMPLE TOWN - 600 002."
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "CELL : 90000 00003"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 5, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "GSTIN : 00AAAAA0000A2Z2"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 10, 675, 40)
            e.Graphics.DrawString(cn, fn12, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)
        ElseIf UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Then
            cn = "EXAMPLE STORE THREE"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            cn = "56, THIRD STREET, SAMPLE CITY - 600 003."
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "CELL : 90000 00004"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 5, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "GSTIN : 00AAAAA0000A3Z3"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 10, 675, 40)
            e.Graphics.DrawString(cn, fn12, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)

        ElseIf UCase(Trim(conset.compcode)) = "SRRP0" Then
            cn = "EXAMPLE STORE FOUR"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            cn = "78, FOURTH STREET, SAMPLE VILLAGE - 600 004."
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "PH : 00000 - 000 0000, 90000 00005, 90000 00006"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 5, 675, 40)
            e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat)
            SdbLy += 1
            cn = "GSTIN : 00AAAAA0000A4Z4"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby + 10, 675, 40)
            e.Graphics.DrawString(cn, fn12, Brushes.Black, RectF, stFormat)
            SdbLy += 2
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)
        End If


        ' SdbLy is reset rather than continued, so the rate block starts at row 6 on the 20-point
        ' scale (y = 150) whatever the header drew. The label sits at x = 500, the colon at 600
        ' and the value at 610, in the right-hand part of the page.
        SdbLy = 2
        SdbLy += 4
        cn = "GOLD RATE"
        RectF = New System.Drawing.RectangleF(Sdblx + 440, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = ":"
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 100, SdbLy * 20 + Sdby, 10, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        ' The rate is shown with two decimals, for example 4850.5 becomes "4850.50". PrnGRate and
        ' PrnSRate are only read here.
        cn = Format(PrnGRate, "0.00")
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 110, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        SdbLy += 1
        cn = "SILVER RATE"
        RectF = New System.Drawing.RectangleF(Sdblx + 440, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = ":"
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 100, SdbLy * 20 + Sdby, 10, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = Format(PrnSRate, "0.00")
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 110, SdbLy * 20 + Sdby, 100, 20)

        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        SdbLy += 1
        cn = "BILL NO"
        RectF = New System.Drawing.RectangleF(Sdblx + 440, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = ":"
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 100, SdbLy * 20 + Sdby, 10, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)

        ' The bill number is the trimmed company prefix followed by PrnBillNo, for example prefix
        ' "OD" and number 125 give "OD125". Its box is 150 wide instead of 100 to fit the longer
        ' text.
        cn = Trim(StrCompanyPrefix) & PrnBillNo

        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 110, SdbLy * 20 + Sdby, 150, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        SdbLy += 1
        cn = "BILL DATE"
        RectF = New System.Drawing.RectangleF(Sdblx + 440, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = ":"
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 100, SdbLy * 20 + Sdby, 10, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        cn = PrnBillDate
        RectF = New System.Drawing.RectangleF(Sdblx + 440 + 110, SdbLy * 20 + Sdby, 100, 20)
        e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
        ' Resetting to 2 makes the customer block, after its own += 4, start at row 6 on the same
        ' 20-point scale as the rate block, so both blocks begin at y = 150, one on the left and
        ' one on the right.
        SdbLy = 2

        Dim Custrs As SqlDataReader
        ' The customer code comes from the TCusCode cell of the first grid row. Val turns a blank
        ' or non-numeric cell into 0, so the query then asks for customer 0 and usually falls to
        ' the Else branch, which leaves the block empty.
        Custrs = conset.SKDATA("Select * from Customer where cuscode=" & Val(Trim(DataSalView.Item("TCusCode", 0).Value & "")), conset.MainCon)
        If Custrs.Read Then
            SdbLy += 4
            ' A blank Salutation falls back to "Mr/Ms", so a customer named "KUMAR" with no
            ' salutation prints as "Mr/Ms : KUMAR". Appending "" turns a null field into an empty
            ' string before trimming.
            cn = IIf(Trim(Custrs!Salutation & "") = "", "Mr/Ms", Trim(Custrs!Salutation & "")) & " : " & Custrs!Cusname & ""
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 25)
            e.Graphics.DrawString(cn, fnB10, Brushes.Black, RectF, stFormat3)

            fn = New Font("Lucida Console", 9, FontStyle.Bold)
            ' Each optional line below moves SdbLy down only when it has text, so missing fields
            ' leave no blank gaps and the block is as short as the data allows.
            cn = Trim(Custrs!Cof & "")
            If Not Trim(cn) = "" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)
            End If
            cn = ""
            cn = Trim(Custrs!DoorNo & "")
            ' The comma goes in only when both parts are present. DoorNo "12" with Add1 "MAIN
            ' ROAD" prints "12, MAIN ROAD"; with DoorNo blank it prints just "MAIN ROAD"; with
            ' both blank the line is skipped.
            If Not Trim(cn) = "" And Not Trim(Custrs!Add1 & "") = "" Then cn = cn + ", "
            cn = cn + Trim(Custrs!Add1 & "")
            If Not Trim(cn) = "" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)
            End If
            cn = Trim(Custrs!Add2 & "")
            If Not Trim(cn) = "" And Not Trim(Custrs!add3 & "") = "" Then cn = cn + ", "
            cn = Trim(cn) + Trim(Custrs!add3 & "")
            If Not Trim(cn) = "" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)
            End If
            cn = ""
            cn = Trim(Custrs!Area & "")
            If Not Trim(cn) = "" And Not Trim(Custrs!City & "") = "" Then cn = cn + ", "
            ' Area, city and pincode are joined the same way, with a hyphen before the pincode.
            ' For example area "A", city "B" and pincode "600001" give "A, B-600001", and a blank
            ' city gives "A-600001".
            cn = Trim(cn) + Trim(Custrs!City & "")

            If Not Trim(cn) = "" And Not Trim(Custrs!Pincode & "") = "" Then cn = cn + "-"
            cn = Trim(cn) + Trim(Custrs!Pincode & "")

            If Not Trim(cn) = "" And Not Trim(cn) = "-" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)
            End If
            ' Cell and phone numbers share one line, separated by a comma when both are present,
            ' and are drawn one size larger than the address lines.
            cn = Trim(Custrs!Cell & "")
            If Not Trim(cn) = "" And Not Trim(Custrs!Phone & "") = "" Then cn = cn + ", "
            cn = Trim(cn) + Trim(Custrs!Phone & "")

            If Not Trim(cn) = "" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fn10, Brushes.Black, RectF, stFormat3)
            End If
            ' GSTIN and PAN share one bold line. GstNos "X1" and PanNo "P1" give "GSTIN : X1, PAN
            ' NO : P1"; with only PanNo present the line is "PAN NO : P1".
            cn = Trim(Custrs!GstNos & "")
            If Not Trim(Custrs!GstNos & "") = "" Then cn = "GSTIN : " & Trim(Custrs!GstNos & "")
            If Not Trim(cn) = "" And Not Trim(Custrs!PanNo & "") = "" Then cn = cn + ", "
            If Not Trim(Custrs!PanNo & "") = "" Then cn = cn + "PAN NO : " & Trim(Custrs!PanNo & "")
            If Not Trim(cn) = "" Then
                SdbLy += 1
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 20 + Sdby, 475, 20)
                e.Graphics.DrawString(cn, fnB10, Brushes.Black, RectF, stFormat3)
            End If
        Else
            ' With no customer row the counter still moves to row 6, so the clamp below treats
            ' both cases alike.
            SdbLy += 4
        End If

        ReDim ROW(10)
        ' The customer block ends somewhere between rows 6 and 12 on the 20-point scale. Clamping
        ' to 12 and adding 3 puts the table start at row 15 or more on the 15-point scale, so at
        ' the minimum the grey rule sits at y = 15 * 15 + 30 + 10 = 265.
        If SdbLy < 12 Then SdbLy = 12
        SdbLy += 1 + 2

        Namord = 0.0
        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + (Sdby + 10), 760, (SdbLy * 15) + Sdby + 10)

        ' The issued-items table is drawn only while SalesP is True. SalesP is cleared once the
        ' sales section has finished, so a later page of the same job skips straight to the
        ' purchase part.
        If SalesP = True Then


            SdbLy += 1
            cn = "ORDER DELIVERY"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
            e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)


            fn = New Font("Lucida Console", 9, FontStyle.Bold)

            SdbLy += 2
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby, 760, (SdbLy * 15) + Sdby)
            SdbLy += 1


            ' Column boxes measured from x = 65: QTY at 65 (width 50), DESCRIPTION at 120 (195),
            ' HSN CODE at 315 (75), GROSS WT at 390 (90), the stone or V.A column at 480, NET WT
            ' at 560 (90) and AMOUNT at 650 (105), ending at x = 755. Numeric headings are
            ' right-aligned so they sit over their right-aligned values.
            cn = "QTY"
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

            cn = "DESCRIPTION"
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

            cn = "HSN CODE"
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

            cn = "GROSS WT"
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

            ' For SRRV0 and SRR11 the fifth column shows V.A (60 wide) and an HM column at x = 540
            ' instead of stone weight. The same code test recurs in the row and total code below,
            ' so all of these places must change together.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                cn = "V.A"
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 60, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

                cn = "HM"
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 475, SdbLy * 15 + Sdby, 45, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)
            Else
                cn = "STONE WT"
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)
            End If

            cn = "NET WT"
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

            cn = "AMOUNT"
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
            e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)


            SdbLy += 1
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby, 760, (SdbLy * 15) + Sdby)

            Dim cnt As Integer = 0


            With DataSalView
                ' The loop stops at RowCount - 2, so the grid's last row is never printed. It
                ' starts at StartLine, which is bumped once per row visited, so when the loop ends
                ' StartLine is RowCount - 1 whatever it started at.
                For cnt = StartLine To .RowCount - 2
                    ' Rows marked "R" are skipped here and printed later in the purchase or
                    ' exchange table, so each grid row belongs to exactly one of the two tables.
                    If Not UCase(Trim(.Item("RecIss", cnt).Value & "")) = "R" Then
                        ' A row whose Sno is 0 is a main item line. Rows with any other Sno are
                        ' drawn only if DiaStone marks them "D" or "T" and show as detail lines
                        ' under the item.
                        If Val(Trim(.Item("Sno", cnt).Value & "")) = 0 Then
                            SdbLy += 1
                            ROW(0) = Val(Trim(.Item("Pieces", cnt).Value & ""))
                            cn = ROW(0)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                            ' For silver ("S") items the first two characters of StockType are
                            ' shown in brackets ahead of the name, so StockType "ORNAMENT" with
                            ' ItemName "RING" prints "(OR)RING". A blank StockType leaves just the
                            ' name.
                            If UCase(Trim(.Item("Metal", cnt).Value & "")) = "S" Then
                                If Trim(.Item("StockType", cnt).Value & "") <> "" Then
                                    ROW(1) = "(" & Mid(Trim(.Item("StockType", cnt).Value & ""), 1, 2) & ")" & Trim(.Item("ItemName", cnt).Value & "")
                                Else
                                    ROW(1) = Trim(.Item("ItemName", cnt).Value & "")
                                End If

                                cn = ROW(1)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                ' A blank HSNCode falls back to a fixed code per metal: "7114" for
                                ' silver here and "7113" for everything else in the branch below.
                                If Trim(.Item("HSNCode", cnt).Value & "") <> "" Then
                                    ROW(2) = Trim(.Item("HSNCode", cnt).Value & "")
                                Else
                                    ROW(2) = RSet("7114", 4)
                                End If
                            Else
                                ROW(1) = Trim(.Item("ItemName", cnt).Value & "")
                                cn = ROW(1)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                If Trim(.Item("HSNCode", cnt).Value & "") <> "" Then
                                    ROW(2) = Trim(.Item("HSNCode", cnt).Value & "")
                                Else
                                    ROW(2) = RSet("7113", 4)
                                End If

                            End If
                            cn = ROW(2)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                            ' Gross, stone and net weights are printed as the trimmed cell text,
                            ' not reformatted, so they show whatever decimals the grid holds. Only
                            ' the totals row formats weights to three decimals.
                            ROW(6) = Trim(.Item("Weight", cnt).Value & "")
                            cn = ROW(6)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                            ROW(3) = Trim(.Item("LessWeight", cnt).Value & "")

                            ' Gold rows for these two codes show a value-added percentage instead
                            ' of stone weight. It is worked out only when Wastage is non-zero, and
                            ' is printed only when the amount left after charges, NetWeight, GRate
                            ' and the result itself are all non-zero, so a division by zero cannot
                            ' occur here.
                            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                                If UCase(Trim(.Item("Metal", cnt).Value & "")) = "G" And Not Val(Trim(.Item("Wastage", cnt).Value & "")) = 0 Then
                                    Dicun = 0.0
                                    ' The metal value is the row total minus tax, stone, diamond,
                                    ' HM and making charges. For example Total 62000 minus (1800 +
                                    ' 0 + 0 + 45 + 155) gives 60000.
                                    Dicun = Val(Trim(.Item("Total", cnt).Value & "")) - Val(Val(Trim(.Item("Tax", cnt).Value & "")) + Val(Trim(.Item("StoneAmt", cnt).Value & "")) + Val(Trim(.Item("DiamondAmt", cnt).Value & "")) + Val(Trim(.Item("HM", cnt).Value & "")) + Val(Trim(.Item("MakCharge", cnt).Value & "")))
                                    If Not Trim(Dicun) = 0 And Not Val(Trim(.Item("NetWeight", cnt).Value & "")) = 0 And Not Val(Trim(.Item("GRate", cnt).Value & "")) = 0 Then
                                        ' The metal value is turned into a rate per gram, then
                                        ' into the fraction above the day's rate. Continuing the
                                        ' example: 60000 / 10 g = 6000 per gram, (6000 - 5000) /
                                        ' 5000 = 0.2, and times 100 this prints as "20.00 %".
                                        Dicun = Val(Dicun) / Val(Trim(.Item("NetWeight", cnt).Value & ""))
                                        Dicun = Dicun - Val(Trim(.Item("GRate", cnt).Value & ""))
                                        Dicun = Dicun / Val(Trim(.Item("GRate", cnt).Value & ""))
                                        Dicun = Format(Val(Val(Dicun) * 100), "0.00")
                                        If Not Val(Dicun) = 0 Then
                                            cn = Format(Val(Dicun), "0.00") & " %"
                                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 60, 20)
                                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                                        End If
                                    End If
                                End If
                            Else
                                ' All other company codes print LessWeight in the STONE WT column,
                                ' matching the heading drawn above.
                                cn = ROW(3)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                            End If

                            ROW(4) = Trim(.Item("Wastage", cnt).Value & "")
                            ROW(5) = ""
                            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then

                                ' The HM charge is printed rounded to a whole number, so 45.0
                                ' shows as "45"; a zero or blank charge leaves the cell empty.
                                If Not Val(.Item("HM", cnt).Value & "") = 0 Then
                                    cn = Format(Val(.Item("HM", cnt).Value & ""), "0")
                                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 475, SdbLy * 15 + Sdby, 45, 20)
                                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                                End If
                            End If

                            ROW(4) = Trim(.Item("NetWeight", cnt).Value & "")
                            cn = ROW(4)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                            ROW(7) = Trim(.Item("Amount", cnt).Value & "")
                            cn = ROW(7)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                            ' Only main item rows add to the running totals. PrnAmount, PrnTotal
                            ' and PrnTax feed the summary lines below, and the quantity and weight
                            ' sums feed the TOTAL row. Diamond and stone detail rows add nothing
                            ' here.
                            PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", cnt).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", cnt).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", cnt).Value & ""))

                            PrnSQty += Val(Trim(.Item("Pieces", cnt).Value & ""))
                            PrnSGrsWt += Val(Trim(.Item("Weight", cnt).Value & ""))
                            PrnSLessWt += Val(Trim(.Item("LessWeight", cnt).Value & ""))
                            PrnSNetWt += Val(Trim(.Item("NetWeight", cnt).Value & ""))

                        ElseIf UCase(Trim(.Item("DiaStone", cnt).Value & "")) = "D" Then
                            SdbLy += 1
                            ROW(0) = ""
                            ROW(1) = Trim(.Item("ItemName", cnt).Value & "")
                            ' The pieces text is left empty for zero pieces. For weight, a carat
                            ' value in DiaWtCt wins; otherwise StnWt is shown in grams, and it is
                            ' left empty if both are zero. For example DiaWtCt 0.15 gives
                            ' "0.150Ct".
                            ROW(2) = IIf(Val(Trim(.Item("Pieces", cnt).Value & "")) = 0, "", Val(Trim(.Item("Pieces", cnt).Value & "")) & " Pcs")
                            ROW(6) = IIf(Val(Trim(.Item("DiaWtCt", cnt).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", cnt).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", cnt).Value & "")), "0.000") & "Ct")
                            ROW(4) = ""
                            ROW(5) = ""
                            ROW(4) = ""
                            ROW(3) = Trim(.Item("Amount", cnt).Value & "")
                            ROW(7) = ""

                            cn = ROW(0)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                            cn = ROW(1)
                            ' All diamond details are packed into the description, for example
                            ' "DIAMOND(2 Pcs - 0.150Ct - 4500)-7102", in a box 440 wide that runs
                            ' over the HSN and weight columns. The fixed "-7102" suffix is always
                            ' appended.
                            cn = cn & "(" & ROW(2) & " - " & ROW(6) & " - " & ROW(3) & ")-7102"
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 440, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                            cn = ROW(4)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                            cn = ROW(7)
                            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                        ElseIf UCase(Trim(.Item("DiaStone", cnt).Value & "")) = "T" Then
                            ' For these six company codes a "T" row is printed only when its item
                            ' name is "CUSTOMER STONE"; any other stone row for them is skipped
                            ' without using a line.
                            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                                If UCase(Trim(.Item("ItemName", cnt).Value & "")) = "CUSTOMER STONE" Then
                                    SdbLy += 1
                                    ROW(0) = ""
                                    ROW(1) = Trim(.Item("ItemName", cnt).Value & "")
                                    ROW(2) = ""
                                    ROW(6) = IIf(Val(Trim(.Item("StnWt", cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", cnt).Value & "")), "0.000") & "Gm")
                                    ROW(4) = ""
                                    ROW(5) = ""
                                    ROW(4) = ""
                                    ROW(3) = ""
                                    ROW(7) = ""

                                    cn = ROW(0)
                                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                    cn = ROW(1)
                                    ' The stone weight in grams is added in brackets only when
                                    ' present, for example "CUSTOMER STONE( 1.250Gm )"; with zero
                                    ' weight just the name is shown.
                                    cn = cn & IIf(Trim(ROW(6)) = "", "", "( " & ROW(6) & " )")
                                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 440, 20)
                                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                    cn = ROW(4)
                                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                    cn = ROW(7)
                                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                                End If
                            Else
                                SdbLy += 1
                                ROW(0) = ""
                                ROW(1) = Trim(.Item("ItemName", cnt).Value & "")
                                ROW(2) = ""
                                ROW(4) = ""
                                ROW(5) = ""
                                ROW(4) = ""
                                ROW(3) = ""
                                ROW(7) = ""
                                ' Other codes get one text line made of the name, pieces, carat or
                                ' gram weight and amount separated by spaces, for example "STONE 3
                                ' Pcs 1.200Gm 900". Empty parts leave double spaces rather than
                                ' being removed.
                                ROW(6) = Trim(.Item("ItemName", cnt).Value & "") & " " & IIf(Val(Trim(.Item("Pieces", cnt).Value & "")) = 0, "", Val(Trim(.Item("Pieces", cnt).Value & "")) & " Pcs") & " " & IIf(Val(Trim(.Item("DiaWtCt", cnt).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", cnt).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", cnt).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", cnt).Value & "")), "0.000") & "Ct") & " " & Trim(.Item("Amount", cnt).Value & "")

                                cn = ROW(0)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(6)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 440, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                            End If
                        End If
                    End If
                    ' StartLine is advanced on every row visited, including skipped ones, so it
                    ' always points just past the last row looked at. The page-break logic depends
                    ' on this.
                    StartLine += 1
                Next
            End With



            ' Past row 52 the page ends here with more pages requested. Because StartLine is
            ' already RowCount - 1, the sales loop draws no rows on the next call. SalesP is still
            ' True, so that next page repeats the header, the heading and the column titles and
            ' then prints the sales totals from the Prn fields, which are not cleared before this
            ' return.
            If SdbLy > 52 Then
                e.HasMorePages = True
                Return
            End If

            ' StartLine goes back to the top of the grid so the purchase guard and loop below scan
            ' every row again.
            StartLine = 0
            SdbLy += 1
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)
            cn = ""
            ' In the totals row, quantity prints as a plain number and weights use three decimals,
            ' for example 10.5 g shows as "10.500". Under SRRV0 and SRR11 the stone or V.A column
            ' is left blank, because a sum of percentages would mean nothing there.
            ROW(0) = Val(PrnSQty)
            ROW(1) = "TOTAL"
            ROW(2) = ""
            ROW(6) = Format(Val(PrnSGrsWt), "0.000")
            ROW(4) = Format(Val(PrnSNetWt), "0.000")
            ROW(5) = ""

            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Then
                ROW(3) = ""
            Else
                ROW(3) = Format(Val(PrnSLessWt), "0.000")
            End If

            ' The amount is left blank when the sales amount sums to zero, rather than printing
            ' "0.00".
            ROW(7) = IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00"))

            SdbLy += 1

            cn = ROW(0)
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(1)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(2)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(6)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(3)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(4)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(7)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            fn = New Font("Lucida Console", 9, FontStyle.Regular)
            SdbLy += 1
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)

            ROW(0) = ""
            ROW(1) = ""
            ROW(2) = ""
            ROW(3) = ""
            ROW(4) = ""
            ROW(5) = ""
            ROW(6) = ""
            ' k points at the next TaxArray note to print. It moves on only after a non-blank
            ' entry is drawn, so notes appear in order, one beside each summary line, and none are
            ' printed after the first blank entry.
            k = 0
            ' The discount line appears only for a non-zero PrnDiscount. The label box starts at x
            ' = 390 and is 260 wide, right-aligned, so the label ends at x = 650, right where the
            ' amount column begins.
            If Not Val(PrnDiscount) = 0 Then
                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
                ROW(6) = "DISCOUNT"
                ROW(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                cn = ROW(0) & " " & ROW(1) & " " & ROW(2) & " " & ROW(3) & " " & ROW(4) & " " & ROW(6) & " " & ROW(7)

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(6)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                fn = New Font("Lucida Console", 9, FontStyle.Regular)

                ' The note is drawn at the far left (x = 58, 510 wide) in the small font, on the
                ' same row as the summary line, with a short grey rule under it ending at x = 550
                ' so it does not cross the amount column.
                cn = TaxArray(k)
                If Not Trim(cn) = "" Then
                    k += 1
                    RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                    e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                    e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                End If
            End If

            ' Tax, round-off and the closing amount line are all inside this test, so a sale with
            ' PrnTax of zero shows only the TOTAL row and an optional discount line.
            If Not Val(PrnTax) = 0 Then
                ' With IGST set, one line carries the whole tax. Otherwise it is split evenly, so
                ' PrnTax 300 prints CGST 150.00 and SGST 150.00. An odd paisa shows as two rounded
                ' halves.
                If IGST = True Then
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "IGST"
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If
                Else

                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "CGST"
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If

                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "SGST"
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If

                End If

                ' Round-off is printed with its own sign here; the purchase section prints it
                ' negated.
                If Not Val(PrnRndOff) = 0 Then
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "ROUND OFF"
                    ROW(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If
                End If

                ' When there is a discount or a round-off, the closing line is BILL AMOUNT =
                ' PrnTotal + PrnRndOff - PrnDiscount. For example 10250.40 + (-0.40) - 250 =
                ' 10000.00. The same value is stored in TotPurchaseAmount.
                If (Not Val(PrnDiscount) = 0) Or (Not Val(PrnRndOff) = 0) Then
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "BILL AMOUNT"
                    ROW(7) = IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    SdbLy += 1
                    e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)

                    TotPurchaseAmount = Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If

                Else
                    ' This branch is reached only when both discount and round-off are zero, so
                    ' the printed TOTAL equals PrnTotal; it stays blank when that is zero.
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "TOTAL"
                    ROW(7) = IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = TaxArray(k)
                    If Not Trim(cn) = "" Then
                        k += 1
                        RectF = New System.Drawing.RectangleF(Sdblx + 25 - 27, SdbLy * 15 + Sdby, 510, 20)
                        e.Graphics.DrawString(cn, fn1, Brushes.Black, RectF, stFormat3)
                        e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 13, 550, (SdbLy * 15) + Sdby + 13)
                    End If

                End If

            End If

            ' TotSalesAmount is set whether or not tax was printed, as PrnTotal + PrnRndOff +
            ' PrnDiscount. With the numbers above that is 10250.40 - 0.40 + 250 = 10500.00.
            TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")


        End If

        ' Clearing SalesP here keeps later pages of this job from drawing the issued-items table
        ' again.
        SalesP = False

        Namord = 0.00

        ' The amount, tax and total sums restart at zero so the purchase section adds up only its
        ' own rows. The quantity and weight sums use separate PrnP fields and are not touched.
        PrnAmount = 0.0
        PrnTax = 0.0
        PrnTotal = 0.0

        ' The purchase or exchange part runs only while PURCHASE is set. It is cleared at the end
        ' of this branch, so once it has been printed it is not printed again.
        If PURCHASE = True Then
            ' StartLine is 0 on a first pass. After the purchase loop it is RowCount - 1, so on a
            ' continuation page this test fails and the code goes straight to the totals without a
            ' heading or rows.
            If CInt(StartLine) <= DataSalView.RowCount - 2 Then


                ' The heading reads EXCHANGE when the bill also has sales (SALES set) and PURCHASE
                ' when it does not. Both take the same two rows of space, so the layout below is
                ' identical.
                If Not SALES = True Then
                    SdbLy += 1
                    cn = "PURCHASE"
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
                    e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)

                    SdbLy += 2
                    e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby, 760, (SdbLy * 15) + Sdby)
                Else
                    SdbLy += 1
                    cn = "EXCHANGE"
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 675, 40)
                    e.Graphics.DrawString(cn, fnT16B, Brushes.Black, RectF, stFormat)

                    SdbLy += 2
                    e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby, 760, (SdbLy * 15) + Sdby)
                End If

                fn = New Font("Lucida Console", 9, FontStyle.Regular)
                ' In this table ROW(3) is gross weight, ROW(4) less weight and ROW(5) net weight,
                ' and ROW(6) is unused. This differs from the issued-items table.
                ROW(0) = "QTY"
                ROW(1) = "DESCRIPTION"
                ROW(2) = "HSN CODE"
                ROW(6) = ""
                ROW(3) = "GROSS WT"
                ROW(4) = "LESS WT"
                ROW(5) = "NET WT"
                ROW(7) = "AMOUNT"

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormat3)

                cn = ROW(3)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(4)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(5)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fnB9, Brushes.Black, RectF, stFormatEx)

                SdbLy += 1
                e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby, 760, (SdbLy * 15) + Sdby)

                ' When the bill has sales, discount and round-off have already been shown in the
                ' sales section. Zeroing them here keeps them out of the purchase summary and out
                ' of its bill amount.
                PrnTax = 0
                If SALES = True Then
                    PrnDiscount = 0
                    PrnRndOff = 0
                End If


                Dim r As Integer

                ' Resetting StartLine before the loop makes it scan from the first grid row, and
                ' it again ends at RowCount - 1.
                StartLine = 0
                With DataSalView
                    For r = StartLine To .RowCount - 2
                        ' Only rows marked "R" belong here, the opposite of the issued-items
                        ' filter.
                        If UCase(Trim(.Item("RecIss", r).Value & "")) = "R" Then
                            If Val(Trim(.Item("Sno", r).Value & "")) = 0 Then

                                ' BillType "SR" rows leave the less-weight cell blank. Other rows
                                ' show Wastage there, and PrnPLessWt below adds Wastage for every
                                ' row either way.
                                If UCase(Trim(.Item("BillType", r).Value & "")) = "SR" Then
                                    ROW(4) = ""
                                    If Not Trim(.Item("HSNCode", r).Value & "") = "" Then
                                        ROW(2) = Trim(.Item("HSNCode", r).Value & "")
                                    ElseIf UCase(Trim(.Item("Metal", r).Value & "")) = "S" Then
                                        ROW(2) = RSet("7114", 4)
                                    Else
                                        ROW(2) = RSet("7113", 4)
                                    End If
                                Else
                                    ROW(4) = Trim(.Item("Wastage", r).Value & "")
                                    ROW(2) = "7106"
                                End If

                                cn = Trim(.Item(0, StartLine).Value & "")
                                ROW(0) = Val(Trim(.Item("Pieces", r).Value & ""))

                                ' This metal test sets ROW(1) and ROW(2) on every path, so the HSN
                                ' printed comes from here and not from the BillType test above.
                                ' Gold ("G") and "C" rows print as worn-out gold, silver as
                                ' worn-out silver, and anything else keeps its item name.
                                If UCase(Trim(.Item("Metal", r).Value & "")) = "G" Then
                                    ROW(1) = "WORN OUT GOLD"
                                    ROW(2) = "7108"
                                ElseIf UCase(Trim(.Item("Metal", r).Value & "")) = "C" Then
                                    ROW(1) = "WORN OUT GOLD"
                                    ROW(2) = "7108"
                                ElseIf UCase(Trim(.Item("Metal", r).Value & "")) = "S" Then
                                    ROW(1) = "WORN OUT SILVER"
                                    ROW(2) = "7106"
                                Else
                                    ROW(1) = Trim(.Item("ItemName", r).Value & "")
                                    ROW(2) = "7106"
                                End If

                                ROW(6) = ""
                                ROW(3) = Trim(.Item("Weight", r).Value & "")
                                ROW(5) = Trim(.Item("NetWeight", r).Value & "")

                                ROW(7) = Trim(.Item("Amount", r).Value & "")

                                SdbLy += 1
                                cn = ROW(0)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(1)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(2)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(3)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                cn = ROW(4)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                cn = ROW(5)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                cn = ROW(7)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                ' These sums feed the purchase TOTAL row and summary lines. Less
                                ' weight adds Wastage, so the total matches the less-weight column
                                ' for non-SR rows.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", r).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", r).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", r).Value & ""))

                                PrnPQty += Val(Trim(.Item("Pieces", r).Value & ""))
                                PrnPGrsWt += Val(Trim(.Item("Weight", r).Value & ""))
                                PrnPLessWt += Val(Trim(.Item("Wastage", r).Value & ""))
                                PrnPNetWt += Val(Trim(.Item("NetWeight", r).Value & ""))

                            ElseIf UCase(Trim(.Item("DiaStone", r).Value & "")) = "D" Then
                                SdbLy += 1
                                ROW(0) = ""
                                ROW(1) = Trim(.Item("ItemName", r).Value & "")
                                ROW(2) = IIf(Val(Trim(.Item("Pieces", r).Value & "")) = 0, "", Val(Trim(.Item("Pieces", r).Value & "")) & " Pcs")
                                ROW(6) = IIf(Val(Trim(.Item("DiaWtCt", r).Value & "")) = 0, IIf(Val(Trim(.Item("StnWt", r).Value & "")) = 0, "", Format(Val(Trim(.Item("StnWt", r).Value & "")), "0.000") & "Gm"), Format(Val(Trim(.Item("DiaWtCt", r).Value & "")), "0.000") & "Ct")
                                ROW(4) = ""
                                ROW(5) = ""
                                ROW(4) = ""
                                ROW(3) = Trim(.Item("Rate", r).Value & "")
                                ROW(7) = Trim(.Item("Amount", r).Value & "")

                                cn = ROW(0)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(1)
                                cn = cn & "(" & ROW(2) & " - " & ROW(6) & " - " & ROW(3) & ")"
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 440, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                                cn = ROW(4)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                cn = ROW(7)
                                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Amount", r).Value & ""))
                                PrnTotal = Val(PrnTotal) + Val(Trim(.Item("Total", r).Value & ""))
                                PrnTax = Val(PrnTax) + Val(Trim(.Item("Tax", r).Value & ""))

                            End If
                        End If

                        StartLine += 1
                    Next
                End With

            End If

            ' The same overflow test as in the sales part. Here SalesP is already False and
            ' StartLine is past the last row, so the next call goes straight to the purchase
            ' totals.
            If SdbLy > 52 Then
                e.HasMorePages = True
                Return
            End If


            SdbLy += 1
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)
            ' The purchase TOTAL row formats quantity as a number, weights to three decimals and
            ' amount to two, for example an amount of 4500 becomes "4500.00". Unlike the sales
            ' row, the amount is shown even when it is zero.
            ROW(4) = Format(Val(PrnPLessWt), "0.000")
            cn = ""

            ROW(0) = Val(PrnPQty)
            ROW(1) = "TOTAL"
            ROW(2) = ""
            ROW(6) = ""
            ROW(3) = Format(Val(PrnPGrsWt), "0.000")
            ROW(5) = Format(Val(PrnPNetWt), "0.000")
            ROW(7) = Format(Val(PrnAmount), "0.00")

            SdbLy += 1

            cn = ROW(0)
            RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(1)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(2)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

            cn = ROW(3)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(4)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 415, SdbLy * 15 + Sdby, 80, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(5)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 495, SdbLy * 15 + Sdby, 90, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            cn = ROW(7)
            RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
            e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            SdbLy += 1
            e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)

            ROW(0) = ""
            ROW(1) = ""
            ROW(2) = ""
            ROW(3) = ""
            ROW(4) = ""
            ROW(5) = ""
            ROW(6) = ""

            ' The tax labels carry fixed rate text. The amounts are PrnTax, or PrnTax / 2 for each
            ' of CGST and SGST, whatever rate the rows were taxed at. For example tax of 90 prints
            ' 45.00 twice.
            If Not Val(PrnTax) = 0 Then
                If IGST = True Then
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "IGST 3 % "
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                Else

                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "CGST 1.5 % "
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    ROW(6) = "SGST 1.5 % "
                    ROW(7) = IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00"))

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                End If

                ' A TOTAL line with PrnTotal follows the tax lines only when there is tax; it is
                ' blank for a zero total.
                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
                ROW(6) = "TOTAL"
                ROW(7) = IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00"))

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(6)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
            End If

            ' Discount prints only if it survived the reset above, which means only on a
            ' purchase-only bill.
            If Not Val(PrnDiscount) = 0 Then
                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
                ROW(6) = "DISCOUNT"
                ROW(7) = IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00"))
                cn = ROW(0) & " " & ROW(1) & " " & ROW(2) & " " & ROW(3) & " " & ROW(4) & " " & ROW(6) & " " & ROW(7)

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(6)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            End If

            If Not Val(PrnRndOff) = 0 Then
                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
                ROW(6) = "ROUND OFF"
                ' Round-off is printed negated, so a stored 0.40 shows as "-0.40". This matches
                ' the BILL AMOUNT below, which subtracts it.
                ROW(7) = IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00"))

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(6)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

            End If


            ' BILL AMOUNT = PrnTotal - PrnRndOff - PrnDiscount. For example 5040.40 - 0.40 - 40 =
            ' 5000.00. The grey rule closes the summary block.
            If (Not Val(PrnDiscount) = 0) Or (Not Val(PrnRndOff) = 0) Then

                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
                ROW(6) = "BILL AMOUNT"
                ROW(7) = IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00"))

                SdbLy += 1
                cn = ROW(0)
                RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(1)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(2)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                cn = ROW(6)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                cn = ROW(7)
                RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                SdbLy += 1
                e.Graphics.DrawLine(Pens.Gray, Sdblx - 27, (SdbLy * 15) + Sdby + 10, 760, (SdbLy * 15) + Sdby + 10)

                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
                ROW(0) = ""
                ROW(1) = ""
                ROW(2) = ""
                ROW(3) = ""
                ROW(4) = ""
                ROW(5) = ""
            Else
                ' With discount and round-off both zero, this stores plain PrnTotal as
                ' TotPurchaseAmount.
                TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")
            End If

            ' One line is printed per DataColl row, again stopping before the grid's last row,
            ' with the label right-aligned against the amount column.
            With DataColl
                For r As Integer = 0 To .RowCount - 2
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    cn = Trim(.Item(0, 0).Value & "")
                    ROW(6) = Trim(.Item("Details", r).Value & "")

                    ' Rows marked "R" print their amount negated, so 5000 shows as "-5000.00".
                    ' Their label becomes "TO PAY" for CASH and "ORDER ADVANCE ADJUST" for ORDER.
                    If UCase(Trim(.Item("RecIss", r).Value & "")) = "R" Then

                        If UCase(Trim(ROW(6))) = "CASH" Then
                            ROW(6) = "TO PAY"
                            ROW(7) = Format(Val(Trim(.Item("Amounts", r).Value & "")) * -1, "0.00")
                        Else
                            If UCase(Trim(ROW(6))) = "ORDER" Then
                                ROW(6) = "ORDER ADVANCE ADJUST"
                                ROW(7) = Format(Val(Trim(.Item("Amounts", r).Value & "")) * -1, "0.00")
                            Else
                                ROW(7) = Format(Val(Trim(.Item("Amounts", r).Value & "")) * -1, "0.00")
                            End If
                        End If
                    Else
                        ' Other rows print the Amounts text as entered, unformatted, and relabel
                        ' only CASH to "CASH RECEIVED".
                        If UCase(Trim(ROW(6))) = "CASH" Then ROW(6) = "CASH RECEIVED"
                        ROW(7) = Trim(.Item("Amounts", r).Value & "")
                    End If

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)
                Next
            End With
            ' For the listed company codes, signature captions go at fixed row 48 on the 20-point
            ' scale (y = 990), at x = 55 and x = 600. They are placed there regardless of how far
            ' the tables reached.
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRR83" _
                  Or UCase(Trim(conset.compcode)) = "SRRL0" _
                  Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Then
                SdbLy = 48
                cn = "Seller Signature"
                e.Graphics.DrawString(cn, fnB11, Brushes.Black, 55, SdbLy * 20 + Sdby)
                cn = "Customer Signature"
                e.Graphics.DrawString(cn, fnB11, Brushes.Black, 600, SdbLy * 20 + Sdby)
            End If

            ' Clearing PURCHASE keeps a later call from reprinting the purchase part.
            PURCHASE = False
        Else
            ' Without a purchase part the payment lines are printed straight after the sales
            ' summary. Here "ORDER" is relabelled on non-"R" rows, while in the purchase branch it
            ' is relabelled on "R" rows.
            With DataColl
                For r As Integer = 0 To .RowCount - 2
                    ROW(0) = ""
                    ROW(1) = ""
                    ROW(2) = ""
                    ROW(3) = ""
                    ROW(4) = ""
                    ROW(5) = ""
                    cn = Trim(.Item(0, 0).Value & "")
                    ROW(6) = Trim(.Item("Details", r).Value & "")

                    If UCase(Trim(.Item("RecIss", r).Value & "")) = "R" Then

                        If UCase(Trim(ROW(6))) = "CASH" Then
                            ROW(6) = "TO PAY"
                            ROW(7) = Format(Val(Trim(.Item("Amounts", r).Value & "")) * -1, "0.00")
                        Else
                            ROW(7) = Format(Val(Trim(.Item("Amounts", r).Value & "")) * -1, "0.00")
                        End If
                    Else
                        If UCase(Trim(ROW(6))) = "CASH" Then
                            ROW(6) = "CASH RECEIVED"
                        ElseIf UCase(Trim(ROW(6))) = "ORDER" Then
                            ROW(6) = "ORDER ADVANCE ADJUST"
                        End If
                        ROW(7) = Trim(.Item("Amounts", r).Value & "")
                    End If

                    SdbLy += 1
                    cn = ROW(0)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5, SdbLy * 15 + Sdby, 50, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(1)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 55, SdbLy * 15 + Sdby, 195, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(2)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 250, SdbLy * 15 + Sdby, 75, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormat3)

                    cn = ROW(6)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 325, SdbLy * 15 + Sdby, 260, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                    cn = ROW(7)
                    RectF = New System.Drawing.RectangleF(Sdblx + 5 + 585, SdbLy * 15 + Sdby, 105, 20)
                    e.Graphics.DrawString(cn, fn9, Brushes.Black, RectF, stFormatEx)

                Next
            End With
            If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRR83" _
                 Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Then
                SdbLy = 48
                cn = "Seller Signature"
                e.Graphics.DrawString(cn, fnB11, Brushes.Black, 55, SdbLy * 20 + Sdby)
                cn = "Customer Signature"
                e.Graphics.DrawString(cn, fnB11, Brushes.Black, 600, SdbLy * 20 + Sdby)
            End If


        End If

        ' Reaching this point means the whole estimate fits on the current page, so the job ends
        ' with HasMorePages set to False.
        SdbLy = 52
        e.HasMorePages = False
        Return
    End Sub

End Class
