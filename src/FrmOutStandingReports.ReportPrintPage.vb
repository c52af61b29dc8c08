' Prints a sales invoice on a 6 by 8 inch custom page from the rows of a per-node table named
' "sksalespaint" followed by Node_ID. The PrintPage handler draws customer and branch header
' fields from the first row, then one fixed-width line per item row, then totals, amount in words
' and a payment note taken from the first row of a second, unfiltered query. StartRno and PrnRno
' are class-level state: the handler continues from StartRno, numbers lines with PrnRno and resets
' both to zero when it ends, so each print run starts again from the first row.
' PreparePrintDocument returns a new document wired to the same handler.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Text is laid out with fixed character widths (LSet/RSet) in the monospaced Lucida Console
    ''' font, so padded columns line up. Y positions are LineCnt * 20 + CurY, so each line slot is
    ''' 20 units tall.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim CurY As Integer, CurX As Double, PgeNo As Integer
        Dim StrLine(5) As String
        Dim LineCnt As Double, RecCount As Double
        Dim DesignFont As Font = New Font("Lucida Console", 9, FontStyle.Regular)
        ' PaperSize dimensions are in hundredths of an inch, so the 8 x 8 set here is replaced
        ' below by 600 x 800, a 6 x 8 inch page.
        Dim ps As New Printing.PaperSize("Custom Size", 8, 8)
        SKPrint.DefaultPageSettings.Margins.Top = 0
        SKPrint.DefaultPageSettings.Margins.Left = 0
        ps.Height = 800
        ps.Width = 600
        e.PageSettings.PaperSize = ps
        Dim oRs1 As SqlClient.SqlDataReader
        ' Only rows whose Rno is above StartRno are read. With StartRno at 0 the whole item list
        ' is returned.
        oRs1 = conset.SKDATA("Select * from sksalespaint" & Trim(Node_ID) & " where Rno>" & StartRno, TranCon)
        Dim ToDrawString As String
        DesignFont = New Font("Lucida Console", 9, FontStyle.Regular)
        Dim st As String, Fm As Boolean
        LineCnt = 0
        ' Item lines begin below the header block. The first item, at LineCnt 1, is drawn at y = 1
        ' * 20 + 395 = 415.
        CurY = 395

        Do While oRs1.Read
            ' StartRno is still 0 only on the first row, because the line below that sets StartRno
            ' from the row's Rno. The header is therefore drawn once, from the first row, as long
            ' as its Rno is not 0.
            If StartRno = 0 Then
                ' Only the customer name uses the TxtName font; every other field uses DesignFont.
                ' The header has three columns, at x = 50, 300 and 653.
                ToDrawString = LSet(Trim(oRs1.Item("CusName") & ""), 23)
                e.Graphics.DrawString(ToDrawString, Me.TxtName.Font, Brushes.Black, 50, 170, StringFormat.GenericTypographic)
                ToDrawString = LSet("Branch Address:", 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 181, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("InvoiceNo") & ""), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 181, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("Add1") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 205, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BAdd1") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 205, StringFormat.GenericTypographic)
                ' Both dates are shown as day, short month name and four-digit year. UpTime is
                ' shown as a 24-hour time.
                ToDrawString = LSet(Format(oRs1.Item("RDate"), "dd/MMM/yyyy"), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 205, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("Add2") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 228, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BAdd2") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 228, StringFormat.GenericTypographic)
                ToDrawString = LSet(Format(oRs1.Item("DueDate"), "dd/MMM/yyyy"), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 228, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("Area") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 250, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BArea") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 250, StringFormat.GenericTypographic)
                ToDrawString = LSet(Format(oRs1.Item("UpTime"), "HH:mm:ss"), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 250, StringFormat.GenericTypographic)
                ' City and pincode are joined with a hyphen, so an empty pincode still leaves a
                ' trailing "-".
                ToDrawString = LSet(Trim(oRs1.Item("City") & "") & "-" & Trim(oRs1.Item("Pincode") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 273, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BCity") & "") & "-" & Trim(oRs1.Item("BPincode") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 273, StringFormat.GenericTypographic)

                ToDrawString = LSet(Trim(oRs1.Item("RepName") & ""), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 273, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("Phone") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 297, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BPhone") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 297, StringFormat.GenericTypographic)

                ToDrawString = LSet(Trim(oRs1.Item("OrderType") & ""), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 297, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("Cell") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 319, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BCell") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 319, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("OrderNo") & ""), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 319, StringFormat.GenericTypographic)
                ToDrawString = LSet("TIN : " & Trim(oRs1.Item("TinNo") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, 345, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("BTinNo") & ""), 60)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 300, 345, StringFormat.GenericTypographic)
                ToDrawString = LSet(Trim(oRs1.Item("VehicleNo") & ""), 15)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 653, 345, StringFormat.GenericTypographic)

            End If

            ' The flag is set once 15 item lines have been drawn. It is assigned again at the end
            ' of this handler, and the print framework reads only the value it has when the
            ' handler returns.
            If LineCnt >= 15 Then
                e.HasMorePages = True
            End If
            LineCnt = LineCnt + 1
            PrnRno = PrnRno + 1
            ' Records the last printed row so that a query using StartRno resumes after it.
            StartRno = Val(oRs1.Item("Rno") & "")
            ' Ten columns whose padded widths are 5, 50, 1, 4, 1, 9, 1, 10, 2 and 12, giving a
            ' 95-character item line: serial, product with weight, unit, quantity, rate and
            ' amount.
            ReDim StrLine(9)
            StrLine(0) = LSet(PrnRno, 5)
            StrLine(1) = LSet(Trim(oRs1.Item("ProductName") & "") & "(" & Trim(oRs1.Item("Weight") & "") & ")", 50)
            StrLine(2) = Space(1)
            StrLine(3) = LSet(Trim(oRs1.Item("Unit") & ""), 4)
            StrLine(4) = Space(1)
            StrLine(5) = RSet(Trim(oRs1.Item("Qty") & ""), 9)
            StrLine(6) = Space(1)
            StrLine(7) = RSet(Trim(oRs1.Item("Rate") & ""), 10)
            StrLine(8) = Space(2)
            ' The amount is qty * weight * rate, and a weight of zero counts as 1. For example,
            ' qty 2, weight 4 and rate 10 give 80.00, while qty 2, weight 0 and rate 10 give
            ' 20.00.
            StrLine(9) = RSet(Format(Val(oRs1.Item("qty") & "") * IIf(Val(oRs1.Item("weight") & "") = 0, 1, Val(oRs1.Item("Weight") & "")) * Val(oRs1.Item("Rate") & ""), "0.00"), 12)
            ToDrawString = String.Concat(StrLine)
            e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)


        Loop
        Dim tax As Double
        tax = 0
        ' Totals always start at slot 19 (y = 775), whatever the number of items.
        LineCnt = 18
        LineCnt = LineCnt + 1

        ' This query has no Rno filter and only its first row is read. The discount, tax and total
        ' columns come from that row.
        oRs1 = conset.SKDATA("Select * from sksalespaint" & Trim(Node_ID) & " ", TranCon)
        If oRs1.Read Then
            ' Each total line advances LineCnt even when nothing is drawn, so every total keeps
            ' its own vertical slot.
            If Val(oRs1.Item("Disc") & "") <> 0 Then
                ' A label padded to 54 characters plus an amount padded to 40 fills the same 94
                ' characters as the final total. A positive discount is marked "(-)", and any
                ' other value "(+)" with its own sign kept.
                ToDrawString = RSet("Trade Discount", 54) & RSet("(" & IIf(Val(oRs1.Item("Disc") & "") > 0, "-", "+") & ")" & Format(Val(oRs1.Item("disc") & ""), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            Else
                LineCnt = LineCnt + 1
            End If

            ' When both the percent and the amount are nonzero, the label shows the percent, e.g.
            ' "Cash Discount 2%". When only the amount is nonzero, the label has no percent. When
            ' the amount is zero, nothing is printed.
            If Val(oRs1.Item("CDiscPer") & "") <> 0 And Val(oRs1.Item("CDiscAmt") & "") <> 0 Then
                ToDrawString = RSet("Cash Discount " & Val(oRs1.Item("CDiscPer") & "") & "%", 54) & RSet("(" & IIf(Val(oRs1.Item("CDiscAmt") & "") > 0, "-", "+") & ")" & Format(Val(oRs1.Item("CDiscAmt") & ""), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            ElseIf Val(oRs1.Item("CDiscAmt") & "") <> 0 Then
                ToDrawString = RSet("Cash Discount ", 54) & RSet("(" & IIf(Val(oRs1.Item("CDiscAmt") & "") > 0, "-", "+") & ")" & Format(Val(oRs1.Item("CDiscAmt") & ""), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            Else
                LineCnt = LineCnt + 1
            End If

            If Val(oRs1.Item("TokenAmt") & "") <> 0 Then
                ToDrawString = RSet("Token Amount", 54) & RSet("(" & IIf(Val(oRs1.Item("TokenAmt") & "") > 0, "-", "+") & ")" & Format(Val(oRs1.Item("TokenAmt") & ""), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            Else
                LineCnt = LineCnt + 1
            End If

            If Val(oRs1.Item("Tax") & "") <> 0 Then
                ToDrawString = RSet("VAT " & Trim(oRs1.Item("TaxPer") & "") & "%", 54) & RSet(Format(Val(oRs1.Item("Tax") & ""), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            Else
                LineCnt = LineCnt + 1
            End If

            If Val(oRs1.Item("RndOff") & "") <> 0 Then
                ' Rounding is marked by its own sign and printed as an absolute value. For
                ' example, -0.40 prints as "(-)0.40" and 0.25 prints as "(+)0.25".
                ToDrawString = RSet("Rounded Off", 54) & RSet("(" & IIf(Val(oRs1.Item("RndOff") & "") < 0, "-", "+") & ")" & Format(IIf(Val(oRs1.Item("RndOff") & "") < 0, Val(oRs1.Item("RndOff") & "") * -1, Val(oRs1.Item("RndOff") & "")), "0.00"), 40)
                e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
                LineCnt = LineCnt + 1
            Else
                LineCnt = LineCnt + 1
            End If

            ' With all five total slots used, the final amount lands at slot 24 (y = 875),
            ' right-aligned to the 94-character width.
            ToDrawString = RSet(Format(Val(oRs1.Item("final") & ""), "0.00"), 94)
            e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)

            LineCnt = LineCnt + 4

            ' The first seven characters of Amtword1 are dropped and six spaces are put in front.
            ToDrawString = LSet("      " & Mid(Trim(oRs1.Item("Amtword1") & ""), 8), 94)
            e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)

            ' The smaller font applies only to the payment note lines that follow.
            DesignFont = New Font("Lucida Console", 7, FontStyle.Regular)
            ' tax now holds final minus VAT. If the summary query returns no row, it stays 0.
            tax = Val(oRs1.Item("final") & "") - Val(oRs1.Item("tax") & "")
        End If

        LineCnt = LineCnt + 4
        ' The rebate is 3% of that net figure, rounded to a whole number. For example, final 1180
        ' with tax 180 gives 1000, which prints as "Rs. 30". A net value of zero or less prints
        ' the note without an amount.
        If tax > 0 Then
            ToDrawString = LSet("RPPD @ 3% [Rs. " & Format((Val(Val(tax) * 3) / 100), "0") & "] can be availed if payment made realisation", 94)
        Else
            ToDrawString = LSet("RPPD @ 3% can be availed if payment made realisation", 94)
        End If
        e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
        LineCnt = LineCnt + 1

        ToDrawString = LSet("within 45 days of this invoice", 94)
        e.Graphics.DrawString(ToDrawString, DesignFont, Brushes.Black, 50, LineCnt * 20 + CurY, StringFormat.GenericTypographic)
        ' Resetting the counters makes the next print start again from the first row with the
        ' header. HasMorePages is cleared, so the document ends after this page.
        StartRno = 0
        PrnRno = 0
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' The returned document raises the same PrintPage handler, so it shares StartRno and PrnRno
    ''' with SKPrint. The handler still sets its margins on SKPrint.DefaultPageSettings.
    ''' </summary>
    Private Function PreparePrintDocument() As System.Drawing.Printing.PrintDocument
        Dim pd As New System.Drawing.Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf SKPrint_PrintPage
        Return pd
    End Function

End Class
