' Prints a bill from the sales grid, the payment grid and one customer row fetched from the
' customer table, one page per PrintPage call. One company code gets a compact single-page layout.
' Every other code gets a full layout: a sales page first, then a separate purchase page when
' PURCHASE is set. Form fields carry the work from call to call: SalesP and PURCHASE choose the
' part to print, StartLine marks the next grid row, and the Prn* fields collect quantities,
' weights and amounts for the totals rows. Each exit sets e.HasMorePages to ask for another call
' or to end the job. The flags and totals must therefore be set up before the job starts.
Imports System.Data.SqlClient

Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws one printed page of the current bill. Paging state lives in form fields: SalesP,
    ''' PURCHASE, SALES, StartLine and the Prn* totals. Each page clears the flag it consumed so
    ''' that the next call prints the next part.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        ' YPos counts 20-pixel rows from the top and is the only vertical cursor. XPos is a
        ' 10-pixel margin that the full layout adds to every x; the compact layout uses fixed x
        ' values instead.
        Dim YPos, XPos, eX As Integer
        Dim PrnStr As String
        Dim PrStr As String
        Dim Found As Boolean
        ' Holds the open reader that SKDATA returns for the customer lookup. Each call reads at
        ' most its first row.
        Dim SqlCom As SqlClient.SqlDataReader
        ' Value addition for one sales item. It holds an amount for most rows and is turned into a
        ' percentage for heavier gold rows further down.
        Dim TotalAddnAmt As Double
        PrnStr = ""
        Found = False
        ' Any company code other than "0000000", after trimming and upper-casing, takes the full
        ' layout with separate sales and purchase pages. That one code takes the compact layout in
        ' the final Else branch.
        If UCase(Trim(compcode)) <> "0000000" Then
            ' Every row is drawn at y = YPos × 20 + eX. For example, YPos 3 gives 3 × 20 − 10 = 50
            ' pixels.
            eX = -10
            ' With XPos 10, header text drawn at XPos + 60 starts at x 70, just right of the
            ' 50-pixel logo drawn at x 10.
            XPos = 10
            YPos = 0

            Dim myFontBold1 As New Font("Lucida Console", 12, FontStyle.Bold)
            Dim myBrushBold1 As New SolidBrush(Color.Black)
            ' The four listed company codes print no logo or shop address. YPos 5 leaves the top
            ' five rows (100 pixels) blank for them.
            If UCase(Trim(compcode)) <> "SRR69" And UCase(Trim(compcode)) <> "SRR70" And UCase(Trim(compcode)) <> "SRR87" And UCase(Trim(compcode)) <> "SRR88" Then
                ' CompLogo.jpg must be present in SKCurDir. It is reloaded into the form's picture
                ' box on every page and drawn at 50 × 50 at (10, 5).
                PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
                PhotoPictureLogo.Refresh()
                ' DrawImage with a width and height scales the picture into that 50 × 50 box, so
                ' an image that is not square is stretched to fit.
                e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)

                ' Three company codes print a fixed shop name; all other codes print COM.
                If (UCase(Trim(compcode)) = "SOLRERA") Then
                    PrnStr = "NORTHWIND FINANCE"
                ElseIf (UCase(Trim(compcode)) = "KGL12") Then
                    PrnStr = "CONTOSO FINANCE"
                ElseIf (UCase(Trim(compcode)) = "SRILJ") Then
                    PrnStr = "FABRIKAM JEWELS"
                ElseIf (UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0") Then
                    PrnStr = Trim(COM)
                Else
                    PrnStr = Trim(COM)
                End If
                ' The first header row is YPos 1, so the shop name sits at y 10, beside the upper
                ' part of the logo.
                YPos = YPos + 1
                e.Graphics.DrawString(PrnStr, myFontBold1, myBrushBold1, XPos + 60, YPos * 20 + eX)
                YPos = YPos + 1
                ' Each address part and its comma appear only when the part is not blank.
                PrnStr = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 & "")
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                YPos = YPos + 1
                ' Only the area part is guarded. City is appended as it stands, so a blank city
                ' leaves the row ending in "area, ".
                PrnStr = IIf(Trim(area) = "", "", area + ", ") & city
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                YPos = YPos + 1
                PrnStr = Trim(phone)
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                YPos = YPos + 1
                PrnStr = "GST NO : " & GSTNO
                ' The GST number is drawn one row below YPos without advancing YPos.
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, (YPos + 1) * 20 + eX)
            Else
                ' After the phone row the header path also leaves YPos at 5. Both paths therefore
                ' hand the customer block the same starting row.
                YPos = 5
            End If

            ' myFontBold is assigned only inside the customer branches below, and only those
            ' branches draw with it.
            Dim myFontBold As Font
            ' Val turns the first row's TCusCode into a number before it is placed in the query
            ' text, so a blank cell looks up cuscode 0.
            SqlCom = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), conset.MainCon)
            ' The four listed codes get a larger customer block with the metal rates, reference
            ' fields and optional rows. Every other code gets a block of fixed height.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                ' Read returns False when no customer has that cuscode. Only the first matching
                ' row is used.
                If SqlCom.Read() = True Then
                    myFontBold = New Font("Lucida Console", 12, FontStyle.Bold)

                    ' From row 5 this puts the customer name on row 9 (y 170). That leaves room
                    ' for four rows above it, where the skipped logo and shop header would
                    ' otherwise go.
                    YPos = YPos + 4

                    ' A blank Salutation prints as "Mr/Ms".
                    PrnStr = IIf(Trim(SqlCom("Salutation") & "") = "", "Mr/Ms", Trim(SqlCom("Salutation") & "")) & " : " & SqlCom("Cusname") & ""
                    ' The customer name uses 12-point bold, larger than the 9-point text used for
                    ' the rest of this block.
                    e.Graphics.DrawString(PrnStr, myFontBold, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    myFontBold = New Font("Lucida Console", 9, FontStyle.Bold)

                    ' PrnGRate and PrnSRate are form fields filled outside this handler. Format
                    ' gives two decimals and RSet pads to 9 characters, so 6000 prints as "
                    ' 6000.00" and both rates line up on the right.
                    PrnStr = "Gold Rate   : " & RSet(Format(PrnGRate, "0.00"), 9)
                    ' The gold rate goes at x 580 on the same row as the customer name, because
                    ' YPos is not advanced between the two draws.
                    e.Graphics.DrawString(PrnStr, myFontBold, Brushes.Black, XPos + 570, YPos * 20 + eX)
                    YPos = YPos + 1
                    PrnStr = "Silver Rate : " & RSet(Format(PrnSRate, "0.00"), 9)
                    e.Graphics.DrawString(PrnStr, myFontBold, Brushes.Black, XPos + 570, YPos * 20 + eX)
                    ' Sof is drawn on the left of the same row as the silver rate; YPos is not
                    ' advanced between them.
                    PrnStr = Trim(SqlCom("Sof") & "")
                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    ' Each non-blank part is followed by ", ", so a filled add2 leaves a trailing
                    ' comma. When both parts are blank the row is skipped and takes no space.
                    PrnStr = IIf(Trim(SqlCom("add1") & "") = "", "", SqlCom("add1") & "" & ", ") & IIf(Trim(SqlCom("add2") & "") = "", "", SqlCom("add2") & "" & ", ")
                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    End If

                    ' The hyphen is always present, so this text is never blank and the check
                    ' below always draws the row.
                    PrnStr = IIf(Trim(SqlCom("area") & "") = "", "", SqlCom("area") & "" & ", ") & SqlCom("city") & "" & "-" & SqlCom("Pincode") & ""

                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    End If
                    ' Cell, Oper_SHName and GstNos each add a row only when non-blank. When a
                    ' customer row is found, YPos therefore ends between 11 and 15.
                    PrnStr = SqlCom("Cell") & ""
                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    End If
                    ' Oper_SHName is printed with a Cus_ID label. It also decides whether the
                    ' salesman name is drawn at the page foot.
                    PrnStr = SqlCom("Oper_SHName") & ""
                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString("Cus_ID : " & PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                        ' SalesMans is read from the first grid row only, just as the customer
                        ' code is.
                        PrnStr = Trim(DataSalView("SalesMans", 0).Value & "")
                        ' The salesman name goes at a fixed y of 990 near the page foot, whatever
                        ' YPos is, and only when Oper_SHName is not blank.
                        e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 710, 1000 + eX)
                    End If
                    PrnStr = SqlCom("GstNos") & ""
                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString("GSTINNO : " & PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    End If
                Else
                    ' Without a customer row YPos becomes 9, the row the name would have used. The
                    ' table heading then starts higher than it would for a found customer.
                    YPos = YPos + 4

                End If
            Else
                If SqlCom.Read() = True Then

                    myFontBold = New Font("Lucida Console", 9, FontStyle.Bold)

                    ' From row 5 this puts the customer name on row 8 (y 150).
                    YPos = YPos + 3

                    PrnStr = IIf(Trim(SqlCom("Salutation") & "") = "", "Mr/Ms", Trim(SqlCom("Salutation") & "")) & " : " & SqlCom("Cusname") & ""
                    e.Graphics.DrawString(PrnStr, myFontBold, Brushes.Black, XPos + 60, YPos * 20 + eX)

                    ' Advancing by two leaves one blank row between the name and the address.
                    YPos = YPos + 2

                    PrnStr = IIf(Trim(SqlCom("add1") & "") = "", "", SqlCom("add1") & "" & ", ") & IIf(Trim(SqlCom("add2") & "") = "", "", SqlCom("add2") & "" & ", ")
                    ' Unlike the four-code branch, this one draws the address, area and Cell rows
                    ' even when they are blank. A found customer therefore always takes rows 8 to
                    ' 12, plus row 13 when there is a GST number.
                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)

                    YPos = YPos + 1
                    PrnStr = IIf(Trim(SqlCom("area") & "") = "", "", SqlCom("area") & "" & ", ") & SqlCom("city") & "" & "-" & SqlCom("Pincode") & ""
                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)

                    YPos = YPos + 1
                    PrnStr = SqlCom("Cell") & ""
                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    PrnStr = SqlCom("GstNos") & ""
                    If Trim(PrnStr) <> "" Then
                        YPos = YPos + 1
                        e.Graphics.DrawString("GSTINNO : " & PrnStr, TxtAmount.Font, Brushes.Black, XPos + 60, YPos * 20 + eX)
                    End If
                Else
                    ' Without a customer row YPos goes from 5 to 11, one row short of where a
                    ' found customer with no GST number leaves it (12).
                    YPos = YPos + 6
                End If
            End If

            ' The array has eleven slots, but only indices 0 to 7 are filled. Each printed line
            ' reassigns the slots it joins, yet some summary lines rely on a slot left over from
            ' an earlier line.
            Dim PrArr(10) As String
            ' Two more rows leave a blank gap between the customer block and the bill title line.
            YPos = YPos + 2
            Dim myFontBold2 As New Font("Lucida Console", 9, FontStyle.Bold)
            Dim TotalAmount As Double = 0.0

            ' SalesP is only ever cleared in this handler, so it must be True when the job starts
            ' for a sales page to print. When it is False, the first call goes straight to the
            ' purchase branch.
            If SalesP = True Then
                '<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<<   For SALES TO DISPLAY   >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>>

                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    ' "BillNo   : " takes 11 of the 20 characters, so only the first 9 characters
                    ' of PrnBillNo print.
                    PrnStr = LSet("BillNo   : " & PrnBillNo, 20)
                    e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    PrnStr = "SALES"
                    ' The title uses a 12-point font at the fixed x of 360. myFontBold2 is
                    ' switched back to 9-point before the next text is drawn.
                    myFontBold2 = New Font("Lucida Console", 12, FontStyle.Bold)
                    e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 350, YPos * 20 + eX)
                Else
                    ' "EstimateNo: " is 12 characters, which leaves 8 for the number inside the
                    ' 20-character field.
                    PrnStr = LSet("EstimateNo: " & PrnBillNo, 20)
                    e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    PrnStr = "ESTIMATE"
                    myFontBold2 = New Font("Lucida Console", 12, FontStyle.Bold)
                    e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 350, YPos * 20 + eX)
                End If
                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Bold)
                ' RSet pads "Date : " and the date on the left to 23 characters, so the date is
                ' right-aligned within that field at x 600.
                PrnStr = RSet("Date : " & PrnBillDate, 23)
                e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 590, YPos * 20 + eX)
                YPos = YPos + 1

                ' Rules run from x 10 to 850, across the full width of the table.
                e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX, 850, YPos * 20 + eX)

                ' LSet and RSet pad or cut each heading to its column width, and Lucida Console
                ' keeps every character the same width. The columns line up only while the widths
                ' match those used for the item rows.
                PrArr(0) = LSet("Qty", 7)
                PrArr(1) = LSet("Description", 24)
                PrArr(2) = RSet("HSN", 4)
                PrArr(6) = RSet("Gross Wt", 14)
                PrArr(3) = RSet("Stone Wt", 10)
                PrArr(4) = RSet("Net Wt", 10)
                PrArr(5) = RSet("V.Addn", 10)

                PrArr(7) = RSet("Amount", 13)
                ' Parts are joined in the order 0, 1, 2, 6, 3, 4, 5, 7, so PrArr(6) (Gross Wt)
                ' prints right after HSN. The index is not the column position, and item rows must
                ' use the same order to stay under these headings.
                PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                ' The heading row sits one row below the top rule, and a second rule follows one
                ' row lower. Each rule falls on a row boundary at y = YPos × 20 − 10.
                YPos = YPos + 1
                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                YPos = YPos + 1
                e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX, 850, YPos * 20 + eX)
                ' StartLine advances on every row walked, drawn or not. A later call of this
                ' handler resumes its loop after the rows already walked. The loop stops before
                ' the grid's last row.
                For RecordRsn As Integer = StartLine To DataSalView.RowCount - 2
                    ' The sales page lists only rows with RecIss "R".
                    If UCase(Trim(DataSalView.Item("RecIss", RecordRsn).Value & "")) = "R" Then
                        ' Inside this loop RecordRsn and StartLine start equal and advance
                        ' together, so StartLine always equals RecordRsn here.
                        PrnStr = Trim(DataSalView.Item(0, StartLine).Value & "")
                        ' Val makes a blank Pieces cell print as 0.
                        PrArr(0) = LSet(Val(Trim(DataSalView.Item("Pieces", RecordRsn).Value & "")), 7)
                        ' Item names longer than 24 characters are cut to fit the Description
                        ' column.
                        PrArr(1) = LSet(Trim(DataSalView.Item("ItemName", RecordRsn).Value & ""), 24)

                        ' The HSN column defaults by metal: "S" gets 7114, everything else gets
                        ' 7113.
                        If UCase(Trim(DataSalView.Item("Metal", RecordRsn).Value & "")) = "S" Then
                            PrArr(2) = RSet("7114", 4)
                        Else
                            PrArr(2) = RSet("7113", 4)
                        End If
                        ' For the four listed company codes, silver SubCode 529 and gold SubCode
                        ' 300 get their own HSN codes.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            ' Val turns the SubCode text into a number, so "529" and "529.0" both
                            ' match. A blank SubCode reads as 0 and keeps the metal default.
                            If UCase(Trim(DataSalView.Item("Metal", RecordRsn).Value & "")) = "S" And Val(Trim(DataSalView.Item("SubCode", RecordRsn).Value & "")) = 529 Then
                                PrArr(2) = RSet("7104", 4)
                            ElseIf UCase(Trim(DataSalView.Item("Metal", RecordRsn).Value & "")) = "G" And Val(Trim(DataSalView.Item("SubCode", RecordRsn).Value & "")) = 300 Then
                                PrArr(2) = RSet("7118", 4)
                            End If
                        End If
                        ' Weight, NetWeight and LessWeight print as the grid text, trimmed but not
                        ' reformatted. Their totals below are formatted to three decimals.
                        PrArr(6) = RSet(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""), 14)
                        ' This Wastage value is replaced by NetWeight before the row is joined.
                        ' Wastage reaches the printed row only through TotalAddnAmt.
                        PrArr(4) = RSet(Trim(DataSalView.Item("Wastage", RecordRsn).Value & ""), 10)
                        ' Value addition is Wastage × Rate + MakCharge − Discount. For example,
                        ' Wastage 0.8, Rate 6000, MakCharge 500 and Discount 100 give 4800 + 500 −
                        ' 100 = 5200. Estimates for the four listed codes also add the row's Tax.
                        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                            If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                                TotalAddnAmt = Val(Val(Val(DataSalView.Item("Wastage", RecordRsn).Value & "") * Val(DataSalView.Item("Rate", RecordRsn).Value & "")) + Val(DataSalView.Item("MakCharge", RecordRsn).Value & "")) - Val(DataSalView.Item("Discount", RecordRsn).Value & "")
                            Else
                                TotalAddnAmt = Val(Val(Val(DataSalView.Item("Wastage", RecordRsn).Value & "") * Val(DataSalView.Item("Rate", RecordRsn).Value & "")) + Val(DataSalView.Item("MakCharge", RecordRsn).Value & "") + Val(DataSalView.Item("Tax", RecordRsn).Value & "")) - Val(DataSalView.Item("Discount", RecordRsn).Value & "")

                            End If
                        Else
                            TotalAddnAmt = Val(Val(Val(DataSalView.Item("Wastage", RecordRsn).Value & "") * Val(DataSalView.Item("Rate", RecordRsn).Value & "")) + Val(DataSalView.Item("MakCharge", RecordRsn).Value & "")) - Val(DataSalView.Item("Discount", RecordRsn).Value & "")
                        End If
                        ' The amount form is kept when Weight is below 8.5 or the metal is not
                        ' "G". For example, a gold row weighing 8.4 prints 5200.00, while the same
                        ' figures at weight 10 print a percentage.
                        If Val(Trim(DataSalView.Item("Weight", RecordRsn).Value & "")) < 8.5 Or UCase(Trim(DataSalView.Item("Metal", RecordRsn).Value & "")) <> "G" Then
                            ' Format with "0.00" gives two decimals, and RSet pads the value to
                            ' the 10-character V.Addn column.
                            PrArr(5) = RSet(Format(Val(TotalAddnAmt), "0.00"), 10)

                        Else
                            ' Gold items of 8.5 or more in weight show value addition as a
                            ' percentage of Weight × Rate instead of an amount. For example, 5200
                            ' / (10 × 6000) = 0.08667, which prints as "8.67%". A Rate or Weight
                            ' of zero makes the divisor zero.
                            TotalAddnAmt = Val(TotalAddnAmt) / Val(Val(DataSalView.Item("Weight", RecordRsn).Value & "") * Val(DataSalView.Item("Rate", RecordRsn).Value & ""))
                            ' Assigning the formatted text back to the Double rounds the
                            ' percentage to two decimals, so 8.6667 becomes 8.67 before it is
                            ' formatted again.
                            TotalAddnAmt = Format(Val(TotalAddnAmt) * 100, "0.00")
                            ' The percent sign takes one of the 10 characters, leaving 9 for the
                            ' number.
                            PrArr(5) = RSet(Format(Val(TotalAddnAmt), "0.00") & "%", 10)
                        End If
                        ' NetWeight fills the Net Wt column and LessWeight the Stone Wt column,
                        ' matching the heading slots PrArr(4) and PrArr(3).
                        PrArr(4) = RSet(Trim(DataSalView.Item("NetWeight", RecordRsn).Value & ""), 10)
                        PrArr(3) = RSet(Trim(DataSalView.Item("LessWeight", RecordRsn).Value & ""), 10)
                        If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                ' The Amount column prints Amount, except on estimates for the
                                ' four listed company codes, where it prints Total.
                                PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)
                            Else
                                PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)
                            End If
                        Else
                            If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                                PrArr(7) = RSet(Trim(DataSalView.Item("Total", RecordRsn).Value & ""), 13)
                            Else
                                PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)
                            End If
                        End If


                        ' The join order 0, 1, 2, 6, 3, 4, 5, 7 matches the heading row, which
                        ' keeps each value under its heading.
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                        ' These running totals are form fields and are only added to here. They
                        ' must be zero before the first page, or an earlier bill's figures carry
                        ' over.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""))
                        ' PrnTotal and PrnTax are summed from every listed row whatever the print
                        ' format, even though only estimates for the four codes print Total in the
                        ' item rows.
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", RecordRsn).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", RecordRsn).Value & ""))
                        ' Quantity and weights go into the fields with S in their names, which
                        ' only the sales page reads. The purchase page keeps its own fields with P
                        ' in their names.
                        PrnSQty = PrnSQty + Val(Trim(DataSalView.Item("Pieces", RecordRsn).Value & ""))
                        PrnSGrsWt = PrnSGrsWt + Val(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""))
                        PrnSLessWt = PrnSLessWt + Val(Trim(DataSalView.Item("LessWeight", RecordRsn).Value & ""))
                        PrnSNetWt = PrnSNetWt + Val(Trim(DataSalView.Item("NetWeight", RecordRsn).Value & ""))
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        ' Each item takes one row. The page check comes only after the loop, so a
                        ' long bill draws all its rows on this page before any break.
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)

                        ' A nonzero StoneAmt adds a line under the item, with the text in the
                        ' Description column.
                        If Val(DataSalView.Item("StoneAmt", RecordRsn).Value & "") <> 0 Then
                            ' "Stone Amount " is 13 characters, which leaves 11 for the value
                            ' inside the 24-character Description field.
                            PrArr(0) = LSet("", 7)
                            PrArr(1) = LSet("Stone Amount " & Trim(DataSalView.Item("StoneAmt", RecordRsn).Value & ""), 24)
                            PrArr(2) = RSet("", 4)
                            PrArr(6) = RSet("", 14)
                            PrArr(4) = RSet("", 10)
                            PrArr(5) = RSet("", 10)

                            PrArr(4) = RSet("", 10)
                            PrArr(3) = RSet("", 10)

                            PrArr(7) = RSet("", 13)


                            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                            YPos = YPos + 1
                            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        End If
                    End If
                    StartLine = StartLine + 1

                Next

                ' When the item rows pass row 40 (y = 790), the totals are left for another page.
                ' The next call redraws the header and resumes from StartLine.
                If YPos > 40 Then
                    ' The loop has already walked every row, so the next call finds StartLine past
                    ' the last row. It draws the header and headings with no item rows, then
                    ' prints the totals still held in the Prn* fields.
                    e.HasMorePages = True
                    Exit Sub
                End If
                YPos = YPos + 1
                ' The +10 puts rules halfway between rows instead of on a text baseline.
                e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX + 10, 850, YPos * 20 + eX + 10)

                PrStr = ""
                ' The quantity total goes through Val with no format, so it prints without a fixed
                ' number of decimals, unlike the weights.
                PrArr(0) = LSet(Val(PrnSQty), 7)

                PrArr(1) = LSet("TOTAL", 24)
                PrArr(2) = RSet("", 4)
                ' Weight totals use three decimals. For example, gross weights 10.5 and 8.25 sum
                ' to 18.75 and print as 18.750.
                PrArr(6) = RSet(Format(Val(PrnSGrsWt), "0.000"), 14)
                PrArr(4) = RSet(Format(Val(PrnSNetWt), "0.000"), 10)
                PrArr(5) = RSet("", 10)
                PrArr(3) = RSet(Format(Val(PrnSLessWt), "0.000"), 10)
                ' The Amount cell follows the same rule as the item rows: estimates for the four
                ' listed codes total the Total column, and all other cases total Amount.
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                        ' A zero total prints a blank cell instead of 0.00.
                        PrArr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    Else
                        PrArr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    End If
                Else
                    If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                        PrArr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)
                    Else
                        PrArr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)
                    End If
                End If

                PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                YPos = YPos + 1
                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                YPos = YPos + 1
                ' A second rule, half a row below the TOTAL row, separates it from the summary
                ' rows.
                e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX + 10, 850, YPos * 20 + eX + 10)

                ' Summary rows join PrArr in index order with widths 4, 24, 7, 14, 10, 10, 10.
                ' Counting the seven separating spaces, that is 86 characters, the same as item
                ' rows (7+24+4+14+10+10+10+7). The value in PrArr(7) therefore lands under the
                ' Amount column.
                PrArr(0) = LSet("", 4)
                PrArr(1) = LSet("", 24)
                PrArr(2) = RSet("", 7)
                PrArr(3) = RSet("", 14)
                PrArr(4) = RSet("", 10)
                PrArr(5) = RSet("", 10)
                PrArr(6) = LSet("", 10)
                ' The Discount row is drawn only for a nonzero PrnDiscount. Its label starts where
                ' the V.Addn column starts in the item rows.
                If Val(PrnDiscount) <> 0 Then
                    PrArr(0) = LSet("", 4)
                    PrArr(1) = LSet("", 24)
                    PrArr(2) = RSet("", 7)
                    PrArr(3) = RSet("", 14)
                    PrArr(4) = RSet("", 10)
                    PrArr(5) = RSet("", 10)
                    PrArr(6) = LSet("Discount", 10)


                    PrArr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                    PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                    YPos = YPos + 1

                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                End If

                ' Estimates print no GST split or Total row.
                If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then

                    ' The CGST, SGST and Total rows appear only when PrnTax is nonzero. A bill
                    ' without tax goes from the totals straight to the purchase or bill amount
                    ' rows.
                    If Val(PrnTax) <> 0 Then

                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        ' PrArr(2) is not set in this block, so it keeps the 7 blanks from the
                        ' summary setup above. With it, widths 4, 24, 7, 32, 1 and 1 plus six
                        ' spaces make 75 characters, the same label start as the other summary
                        ' rows.
                        PrArr(3) = LSet("", 32)
                        PrArr(4) = RSet("", 1)
                        PrArr(5) = RSet("", 1)
                        PrArr(6) = LSet("CGST 1.5 % ", 10)
                        ' CGST and SGST are each half of PrnTax. For example, PrnTax 300 prints
                        ' 150.00 twice. The 1.5 % in the label is fixed text, not computed from
                        ' the figures.
                        PrArr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        YPos = YPos + 1
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(3) = LSet("", 32)
                        PrArr(4) = RSet("", 1)
                        PrArr(5) = RSet("", 1)
                        PrArr(6) = LSet("SGST 1.5 % ", 10)
                        PrArr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)

                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        PrArr(6) = LSet("Total", 10)


                        ' This Total row shows PrnTotal + PrnDiscount.
                        PrArr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnDiscount), "0.00")), 13)

                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        ' YPos advances before each of the three rows, so CGST, SGST and Total
                        ' fill consecutive rows.
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, (YPos) * 20 + eX)


                    End If


                End If

                ' With a purchase on the same bill, PrnAmount is recomputed here as the Total of
                ' every "R" row from the first row. It is then shown as the Purchase deduction,
                ' and the sales Amount total is no longer held in it.
                If PURCHASE = True Then
                    With DataSalView
                        PrnAmount = 0
                        ' This loop starts at row 0 whatever StartLine holds, and it does not
                        ' change StartLine.
                        For RecordRsn As Integer = 0 To .RowCount - 2
                            If UCase(Trim(.Item("RecIss", RecordRsn).Value & "")) = "R" Then
                                ' Val of a blank Total adds 0, so rows without a Total leave the
                                ' deduction unchanged.
                                PrnAmount = Val(PrnAmount) + Val(Trim(.Item("Total", RecordRsn).Value & ""))
                            End If
                        Next
                        ' TotSalesAmount holds the sales bill amount, PrnTotal + PrnRndOff +
                        ' PrnDiscount, before the purchase is deducted.
                        TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)


                        PrArr(6) = LSet("Purchase", 10)
                        ' The Purchase row always prints PrnAmount with two decimals, 0.00
                        ' included, unlike the other summary rows, which blank a zero.
                        PrArr(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)

                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)


                        ' Round Off appears only when nonzero. Here it is shown with its own sign;
                        ' on the purchase page its sign is flipped.
                        If Val(PrnRndOff) <> 0 Then
                            PrArr(0) = LSet("", 4)
                            PrArr(1) = LSet("", 24)
                            PrArr(2) = RSet("", 7)
                            PrArr(3) = RSet("", 14)
                            PrArr(4) = RSet("", 10)
                            PrArr(5) = RSet("", 10)
                            PrArr(6) = LSet("Round Off", 10)
                            PrArr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                            YPos = YPos + 1

                            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        End If
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)


                        PrArr(6) = LSet("Net Amount", 10)
                        ' Net Amount = PrnTotal + PrnRndOff + PrnDiscount − PrnAmount. For
                        ' example, 10200 + 0.4 + 0 − 4000 = 6200.40. A zero result prints blank.
                        PrArr(7) = RSet(IIf(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) = 0, "", Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0.00")), 13)


                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)

                        TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        ' The amount in words is formatted with "0" first, so NoToWord gets a
                        ' whole number. A negative amount is made positive, and zero prints no
                        ' words. The 74-character width keeps the words inside the blank left part
                        ' of the row, before the label at character 75. YPos is not advanced, so
                        ' they share the Net Amount row.
                        If Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) > 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount), "0")) & ")", 74)
                        ElseIf Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount) < 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) - Val(PrnAmount)) * -1, "0")) & ")", 74)
                        Else
                            PrArr(0) = LSet("", 74)
                        End If


                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        ' The words are drawn at the Net Amount row's y. They share that line with
                        ' the label and amount because the 74-character field ends before the
                        ' label's column.
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    End With
                Else
                    ' Without a purchase, the summary ends with Round Off when it is nonzero,
                    ' followed by the BillAmount row.
                    If Val(PrnRndOff) <> 0 Then
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        PrArr(6) = LSet("Round Off", 10)
                        PrArr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff), "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    End If
                    PrArr(0) = LSet("", 4)
                    PrArr(1) = LSet("", 24)
                    PrArr(2) = RSet("", 7)
                    PrArr(3) = RSet("", 14)
                    PrArr(4) = RSet("", 10)
                    PrArr(5) = RSet("", 10)
                    PrArr(6) = LSet("", 10)

                    PrArr(6) = LSet("BillAmount", 10)
                    ' BillAmount = PrnTotal + PrnRndOff + PrnDiscount. Zero prints blank.
                    PrArr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")), 13)

                    PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                    PrArr(0) = LSet("", 4)
                    PrArr(1) = LSet("", 24)
                    PrArr(2) = RSet("", 7)
                    PrArr(3) = RSet("", 14)
                    PrArr(4) = RSet("", 10)
                    PrArr(5) = RSet("", 10)
                    YPos = YPos + 1
                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    ' PrStr was joined before the slots were blanked, so the row drawn here still
                    ' carries the BillAmount label and value.
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    ' TotSalesAmount gets the same total as the BillAmount row, formatted as text
                    ' with two decimals.
                    TotSalesAmount = Format(Val(PrnTotal) + Val(PrnRndOff) + Val(PrnDiscount), "0.00")
                    PrArr(0) = LSet("", 4)
                    PrArr(1) = LSet("", 24)
                    PrArr(2) = RSet("", 7)
                    PrArr(3) = RSet("", 14)
                    PrArr(4) = RSet("", 10)
                    PrArr(5) = RSet("", 10)
                    ' Same words rule as the purchase case, applied to the bill amount: whole
                    ' number only, sign dropped, blank for zero.
                    If Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount) > 0 Then
                        PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount), "0")) & ")", 74)
                    ElseIf Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount) < 0 Then
                        PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format((Val(Val(PrnTotal) + Val(PrnRndOff)) + Val(PrnDiscount)) * -1, "0")) & ")", 74)
                    Else
                        PrArr(0) = LSet("", 74)
                    End If


                    PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    ' The words are drawn at the BillAmount row's y, so they share its line.
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                End If
                ' Payment lines print only Details, cut to 10 characters, and Amounts. Rows with
                ' RecIss "R" are shown with the sign flipped.
                With DataColl
                    ' RowCount − 2 leaves out the grid's last row, as the item loops do.
                    For RecordRsn As Integer = 0 To .RowCount - 2
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)

                        PrnStr = Trim(.Item(0, 0).Value & "")
                        ' Only Details and Amounts are joined, so payment lines start at x 15 and
                        ' are 24 characters wide, far left of the summary labels.
                        PrArr(6) = LSet(Trim(.Item("Details", RecordRsn).Value & ""), 10)
                        If UCase(Trim(.Item("RecIss", RecordRsn).Value & "")) = "R" Then
                            ' For example, an "R" row with Amounts 500 prints -500.00. Other rows
                            ' print the Amounts text as it stands, without reformatting.
                            PrArr(7) = RSet(Format(Val(Trim(.Item("Amounts", RecordRsn).Value & "")) * -1, "0.00"), 13)
                        Else
                            PrArr(7) = RSet(Trim(.Item("Amounts", RecordRsn).Value & ""), 13)
                        End If

                        PrStr = PrArr(6) & " " & PrArr(7)


                        ' Each payment line advances YPos, so the lines follow the last summary
                        ' row with no gap.
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    Next
                End With
                ' Clearing SalesP sends the next PrintPage call to the Else branch. When a
                ' purchase is pending, HasMorePages asks for that call, so the purchase is printed
                ' on its own page.
                SalesP = False
                ' Without a purchase, control runs on to the final HasMorePages = False, and the
                ' job ends after the sales page.
                If PURCHASE = True Then
                    e.HasMorePages = True
                    Exit Sub
                End If
            Else
                ' Sales figures are cleared so the purchase page totals only its own rows.
                ' PrnPQty, PrnPGrsWt, PrnPLessWt and PrnPNetWt are not cleared here.
                SalesP = False
                TotalAmount = 0.0
                PrnAmount = 0
                PrnTax = 0
                PrnTotal = 0
                ' With PURCHASE False, this branch draws only the header and customer block and
                ' then ends the job.
                If PURCHASE = True Then
                    YPos = YPos + 1

                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Bold)

                    ' On the purchase page, "EQ" again switches to estimate wording.
                    If UCase(Trim(TxtPrintFormat.Text)) <> "EQ" Then
                        ' The bill number gets the same 20-character field as on the sales page,
                        ' so only its first 9 characters print.
                        PrnStr = LSet("BillNo   : " & PrnBillNo, 20)
                        e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        myFontBold2 = New Font("Lucida Console", 12, FontStyle.Bold)
                        PrnStr = "PURCHASE"
                        e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 350, YPos * 20 + eX)
                    Else
                        ' "Estimate No : " is 14 characters, so only 6 characters of the bill
                        ' number fit in the 20-character field.
                        PrnStr = LSet("Estimate No : " & PrnBillNo, 20)
                        e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)

                        myFontBold2 = New Font("Lucida Console", 12, FontStyle.Bold)
                        PrnStr = "PURCHASE ESTIMATE"
                        e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 350, YPos * 20 + eX)
                    End If

                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Bold)
                    PrnStr = RSet("Date : " & PrnBillDate, 23)
                    ' On this page the date is drawn at x 610, ten pixels right of the sales page
                    ' date.
                    e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, XPos + 600, YPos * 20 + eX)
                    YPos = YPos + 1
                    e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX, 850, YPos * 20 + eX)

                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    PrArr(0) = LSet("Qty", 7)
                    PrArr(1) = LSet("Description", 24)
                    PrArr(2) = RSet("HSN", 4)
                    PrArr(6) = RSet("Rate", 10)
                    PrArr(3) = RSet("Gross Wt", 14)
                    ' Less Wt is PrArr(4), which the rows fill from Wastage. Net Wt is PrArr(5).
                    PrArr(4) = RSet("Less Wt", 10)
                    PrArr(5) = RSet("Net Wt", 10)

                    PrArr(7) = RSet("Amount", 13)


                    ' The purchase layout puts Rate, as PrArr(6), after HSN, so its columns differ
                    ' from the sales page headings.
                    PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                    YPos = YPos + 1
                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)


                    YPos = YPos + 1
                    e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX, 850, YPos * 20 + eX)
                    ' PrnTax was cleared on entry to this branch and is cleared again just before
                    ' the loop sums it.
                    PrnTax = 0
                    ' After a sale, the discount and round-off belong to the sales bill already
                    ' printed, so they are dropped from the purchase figures.
                    If SALES = True Then
                        PrnDiscount = 0
                        PrnRndOff = 0
                    End If

                    ' StartLine is reset so the purchase loop walks every grid row again. The
                    ' sales loop left it at the end.
                    StartLine = 0
                    RollNo = 0
                    PRollNo = 0
                    For RecordRsn As Integer = StartLine To DataSalView.RowCount - 2
                        If UCase(Trim(DataSalView.Item("RecIss", RecordRsn).Value & "")) = "R" Then
                            ' Rows with BillType "SR" print a blank Less Wt cell; other rows print
                            ' their Wastage there.
                            If UCase(Trim(DataSalView.Item("BillType", RecordRsn).Value & "")) = "SR" Then
                                PrArr(4) = RSet("", 10)
                            Else
                                PrArr(4) = RSet(Trim(DataSalView.Item("Wastage", RecordRsn).Value & ""), 10)
                            End If
                            ' StartLine equals RecordRsn here too, because the loop starts at
                            ' StartLine and both advance together.
                            PrnStr = Trim(DataSalView.Item(0, StartLine).Value & "")
                            PrArr(0) = LSet(Val(Trim(DataSalView.Item("Pieces", RecordRsn).Value & "")), 7)
                            PrArr(1) = LSet(Trim(DataSalView.Item("ItemName", RecordRsn).Value & ""), 24)
                            ' Every purchase row prints the same HSN code.
                            PrArr(2) = RSet("7106", 4)
                            ' Rate goes in slot PrArr(6), which is joined right after HSN,
                            ' matching the purchase headings.
                            PrArr(6) = RSet(Trim(DataSalView.Item("Rate", RecordRsn).Value & ""), 10)
                            PrArr(3) = RSet(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""), 14)
                            PrArr(5) = RSet(Trim(DataSalView.Item("NetWeight", RecordRsn).Value & ""), 10)

                            PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)


                            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                            ' PrnAmount, PrnTotal and PrnTax start from zero on this page because
                            ' the branch cleared them on entry.
                            PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""))
                            PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", RecordRsn).Value & ""))
                            PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", RecordRsn).Value & ""))
                            PrnPQty = PrnPQty + Val(Trim(DataSalView.Item("Pieces", RecordRsn).Value & ""))
                            PrnPGrsWt = PrnPGrsWt + Val(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""))
                            ' PrnPLessWt adds Wastage for each listed row, including "SR" rows
                            ' whose Less Wt cell printed blank.
                            PrnPLessWt = PrnPLessWt + Val(Trim(DataSalView.Item("Wastage", RecordRsn).Value & ""))
                            PrnPNetWt = PrnPNetWt + Val(Trim(DataSalView.Item("NetWeight", RecordRsn).Value & ""))
                            YPos = YPos + 1
                            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        End If
                        StartLine = StartLine + 1
                    Next
                    ' The purchase page uses the same 40-row limit as the sales page.
                    If YPos > 40 Then
                        ' Leaving here keeps PURCHASE True and SalesP False, so the next call
                        ' comes back to this branch.
                        e.HasMorePages = True
                        Exit Sub
                    End If
                    YPos = YPos + 1
                    e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX + 10, 850, YPos * 20 + eX + 10)

                    ' This total fills the Less Wt slot, PrArr(4), before the rest of the TOTAL
                    ' row is set.
                    PrArr(4) = RSet(Format(Val(PrnPLessWt), "0.000"), 10)

                    PrStr = ""
                    PrArr(0) = LSet(Val(PrnPQty), 7)

                    PrArr(1) = LSet("TOTAL", 24)
                    PrArr(2) = RSet("", 4)
                    PrArr(6) = RSet("", 10)
                    PrArr(3) = RSet(Format(Val(PrnPGrsWt), "0.000"), 14)
                    PrArr(5) = RSet(Format(Val(PrnPNetWt), "0.000"), 10)
                    ' The purchase TOTAL row prints PrnAmount even when it is zero. PrnPQty, like
                    ' the sales quantity, has no fixed decimal count.
                    PrArr(7) = RSet(Format(Val(PrnAmount), "0.00"), 13)


                    PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(6) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(7)
                    YPos = YPos + 1
                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    YPos = YPos + 1
                    e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX + 10, 850, YPos * 20 + eX + 10)

                    PrArr(0) = LSet("", 4)
                    PrArr(1) = LSet("", 24)
                    PrArr(2) = RSet("", 7)
                    PrArr(3) = RSet("", 14)
                    PrArr(4) = RSet("", 10)
                    PrArr(5) = RSet("", 10)
                    PrArr(6) = LSet("", 10)
                    ' As on the sales page, PrArr(2) keeps the 7 blanks set just above, so the GST
                    ' labels start at the same character as the other summary labels.
                    If Val(PrnTax) <> 0 Then
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(3) = LSet("", 32)
                        PrArr(4) = RSet("", 1)
                        PrArr(5) = RSet("", 1)
                        PrArr(6) = LSet("CGST 1.5 % ", 10)
                        PrArr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        YPos = YPos + 1
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(3) = LSet("", 32)
                        PrArr(4) = RSet("", 1)
                        PrArr(5) = RSet("", 1)
                        PrArr(6) = LSet("SGST 1.5 % ", 10)
                        PrArr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax) / 2, "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)

                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        PrArr(6) = LSet("Total", 10)


                        ' The purchase Total shows PrnTotal alone; the sales page adds PrnDiscount
                        ' to its Total row.
                        PrArr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)

                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)


                    End If
                    ' The Discount and Round Off rows each appear only when nonzero. After a sale
                    ' both were cleared above, so they can print only when SALES is not set.
                    If Val(PrnDiscount) <> 0 Then
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        PrArr(6) = LSet("Discount", 10)


                        PrArr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    End If
                    If Val(PrnRndOff) <> 0 Then
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        PrArr(6) = LSet("Round Off", 10)
                        ' On the purchase page, round-off prints with its sign flipped and is
                        ' subtracted in BillAmount. For example, PrnTotal 10000.40 with PrnRndOff
                        ' 0.40 prints −0.40 and a bill of 10000.00.
                        PrArr(7) = RSet(IIf(Val(PrnRndOff) = 0, "", Format(Val(PrnRndOff) * -1, "0.00")), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    End If
                    ' A BillAmount row and a rule are added only when there is a discount or
                    ' round-off. In both branches TotPurchaseAmount = PrnTotal − PrnRndOff −
                    ' PrnDiscount, and that value is spelled out in words.
                    If Val(PrnDiscount) <> 0 Or Val(PrnRndOff) <> 0 Then
                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)


                        PrArr(6) = LSet("BillAmount", 10)
                        ' For example, PrnTotal 10000.40, PrnRndOff 0.40 and PrnDiscount 200 give
                        ' 10000.40 − 0.40 − 200 = 9800.00.
                        PrArr(7) = RSet(IIf(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)

                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                        YPos = YPos + 1
                        ' The rule sits half a row below BillAmount. The words then go on the next
                        ' row, not beside the amount as on the sales page.
                        e.Graphics.DrawLine(Pens.Gray, XPos + 0, YPos * 20 + eX + 10, 850, YPos * 20 + eX + 10)

                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")

                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        ' The same words rule as the sales page is applied to TotPurchaseAmount.
                        If Val(TotPurchaseAmount) > 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            PrArr(0) = LSet("", 74)
                        End If


                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    Else

                        ' No BillAmount row is drawn here, only the words row, one row below the
                        ' last row drawn.
                        TotPurchaseAmount = Format(Val(PrnTotal) - Val(PrnRndOff) - Val(PrnDiscount), "0.00")


                        PrArr(0) = LSet("", 4)
                        PrArr(1) = LSet("", 24)
                        PrArr(2) = RSet("", 7)
                        PrArr(3) = RSet("", 14)
                        PrArr(4) = RSet("", 10)
                        PrArr(5) = RSet("", 10)
                        If Val(TotPurchaseAmount) > 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount), "0")) & ")", 74)
                        ElseIf Val(TotPurchaseAmount) < 0 Then
                            PrArr(0) = LSet("(" & conset.SKPer.NoToWord(Format(Val(TotPurchaseAmount) * -1, "0")) & ")", 74)
                        Else
                            PrArr(0) = LSet("", 74)
                        End If


                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, XPos + 5, YPos * 20 + eX)
                    End If
                    ' On a purchase that follows a sale, the sales bill number is printed as the
                    ' reference.
                    If (SALES = True) Then
                        PrStr = Trim(PrnBillNo)
                        PrArr(0) = LSet("AGAINST SALES BILLNO : ", 30)
                        PrArr(1) = PrStr
                        PrStr = PrArr(0) & " " & PrArr(1)
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        ' This line starts at x 5, ten pixels left of the other rows, which start
                        ' at XPos + 5.
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)

                    End If
                    ' Clearing PURCHASE and returning with HasMorePages False ends the print job
                    ' after the purchase page.
                    PURCHASE = False
                End If

                YPos = 52

                ' Returning False ends the job. This is the only exit from the purchase branch
                ' that does not ask for another page.
                e.HasMorePages = False
                Exit Sub
            End If
        Else

            eX = -10

            YPos = 0


            ' Compact layout: the shop details go on the left at x 60, and the customer block on
            ' the right at x 460.
            PhotoPictureLogo.Load(SKCurDir & "/CompLogo.jpg")
            PhotoPictureLogo.Refresh()
            e.Graphics.DrawImage(PhotoPictureLogo.Image, 10, 5, 50, 50)


            If (UCase(Trim(compcode)) = "SOLRERA") Then
                PrnStr = "NORTHWIND FINANCE"
            ElseIf (UCase(Trim(compcode)) = "KGL12") Then
                PrnStr = "CONTOSO FINANCE"
            ElseIf (UCase(Trim(compcode)) = "SRILJ") Then
                PrnStr = "FABRIKAM JEWELS"
            ElseIf (UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0") Then
                PrnStr = Trim(COM)
            Else
                PrnStr = Trim(COM)
            End If

            Dim myFontBold As New Font("Lucida Console", 12, FontStyle.Bold)
            Dim myBrushBold As New SolidBrush(Color.Black)
            YPos = YPos + 1
            ' This layout uses fixed x values with no XPos margin, so the shop name is at x 60, y
            ' 10.
            e.Graphics.DrawString(PrnStr, myFontBold, myBrushBold, 60, YPos * 20 + eX)

            YPos = YPos + 1
            PrnStr = IIf(Trim(add1) = "", "", add1 + ", ") & IIf(Trim(add2) = "", "", add2 & "")
            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 60, YPos * 20 + eX)

            PrnStr = IIf(Trim(area) = "", "", area + ", ") & city
            ' The area and GST rows are drawn at YPos + 1 and YPos + 2 without moving YPos, which
            ' stays at 2 until the customer branch sets it.
            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 60, (YPos + 1) * 20 + eX)
            PrnStr = "GST NO : " & GSTNO
            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 60, (YPos + 2) * 20 + eX)

            ' This is the same lookup as in the full layout, keyed by the first grid row's
            ' TCusCode.
            SqlCom = SKDATA("Select * from customer with (nolock) where cuscode=" & Val(Trim(DataSalView("TCusCode", 0).Value & "")), conset.MainCon)
            If SqlCom.Read() = True Then
                ' YPos goes back to the top so the customer block sits beside the shop header.
                ' Without a customer row, the table starts after row 4.
                YPos = 0
                YPos = YPos + 1

                PrnStr = IIf(Trim(SqlCom("Salutation") & "") = "", "Mr/Ms", Trim(SqlCom("Salutation") & "")) & " : " & SqlCom("Cusname") & ""

                ' The customer name is drawn at x 460 on row 1, level with the shop name.
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 460, YPos * 20 + eX)

                YPos = YPos + 1
                PrnStr = IIf(Trim(SqlCom("add1") & "") = "", "", SqlCom("add1") & "" & ", ") & IIf(Trim(SqlCom("add2") & "") = "", "", SqlCom("add2") & "" & ", ")
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 460, YPos * 20 + eX)

                YPos = YPos + 1
                PrnStr = IIf(Trim(SqlCom("area") & "") = "", "", SqlCom("area") & "" & ", ") & SqlCom("city") & "" & "-" & SqlCom("Pincode") & ""
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 460, YPos * 20 + eX)

                YPos = YPos + 1
                PrnStr = SqlCom("Cell") & ""
                ' After the Cell row YPos is 4. A found customer and a missing one therefore both
                ' leave the table to start at row 5.
                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 460, YPos * 20 + eX)
            Else
                YPos = 4
            End If


            Dim PrArr(10) As String
            YPos = YPos + 1
            Dim myFontBold2 As New Font("Lucida Console", 9, FontStyle.Bold)

            ' The title depends only on PURCHASE. Whenever PURCHASE is set, this layout prints as
            ' a purchase invoice and lists only the "R" rows.
            If PURCHASE = False Then

                PrnStr = "TAX INVOICE"
            Else
                PrnStr = "PURCHASE INVOICE"
            End If
            e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
            ' The bill number shares the title row at x 460, and its label leaves 9 characters for
            ' the number.
            PrnStr = LSet("BillNo   : " & PrnBillNo, 20)
            e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, 460, YPos * 20 + eX)
            PrnStr = RSet("Date : " & PrnBillDate, 23)
            e.Graphics.DrawString(PrnStr, myFontBold2, Brushes.Black, 600, YPos * 20 + eX)
            YPos = YPos + 1

            e.Graphics.DrawLine(Pens.Gray, 0, YPos * 20 + eX, 850, YPos * 20 + eX)

            ' Headings join in index order, with widths 4, 24, 7, 14, 10, 10, 10 and 13. The rows
            ' below use the same widths, so each value stays under its heading.
            PrArr(0) = LSet("S.No", 4)
            PrArr(1) = LSet("Particulars", 24)
            PrArr(2) = RSet("Pieces", 7)
            PrArr(3) = RSet("Weight", 14)
            PrArr(4) = RSet("Wastage", 10)
            PrArr(5) = RSet("Making", 10)
            PrArr(6) = RSet("Rate", 10)
            PrArr(7) = RSet("Amount", 13)


            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
            YPos = YPos + 1
            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
            YPos = YPos + 1
            e.Graphics.DrawLine(Pens.Gray, 0, YPos * 20 + eX, 850, YPos * 20 + eX)
            ' In this layout a sale lists the rows whose RecIss is not "R", and a purchase lists
            ' the "R" rows.
            For RecordRsn As Integer = StartLine To DataSalView.RowCount - 2
                ' When SALES and PURCHASE are both False, neither test passes and no rows are
                ' drawn, though StartLine still advances.
                If SALES = True And PURCHASE = False Then
                    If UCase(Trim(DataSalView.Item("RecIss", RecordRsn).Value & "")) <> "R" Then
                        PrnStr = Trim(DataSalView.Item(0, StartLine).Value & "")
                        ' S.No is StartLine + 1, so it counts every grid row walked, including
                        ' rows not printed.
                        PrArr(0) = LSet(StartLine + 1, 4)
                        PrArr(1) = LSet(Trim(DataSalView.Item("ItemName", RecordRsn).Value & ""), 24)
                        ' Pieces, Weight, Wastage, MakCharge, Rate and Amount print as the grid
                        ' text, right-aligned and not reformatted.
                        PrArr(2) = RSet(Trim(DataSalView.Item("Pieces", RecordRsn).Value & ""), 7)
                        PrArr(3) = RSet(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""), 14)
                        PrArr(4) = RSet(Trim(DataSalView.Item("Wastage", RecordRsn).Value & ""), 10)
                        PrArr(5) = RSet(Trim(DataSalView.Item("MakCharge", RecordRsn).Value & ""), 10)
                        PrArr(6) = RSet(Trim(DataSalView.Item("Rate", RecordRsn).Value & ""), 10)
                        PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        ' Only PrnAmount, PrnTotal and PrnTax are summed in this layout; no
                        ' quantity or weight totals are kept.
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", RecordRsn).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", RecordRsn).Value & ""))
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
                    End If
                End If
                If PURCHASE = True Then
                    If UCase(Trim(DataSalView.Item("RecIss", RecordRsn).Value & "")) = "R" Then
                        PrnStr = Trim(DataSalView.Item(0, StartLine).Value & "")
                        PrArr(0) = LSet(StartLine + 1, 4)
                        PrArr(1) = LSet(Trim(DataSalView.Item("ItemName", RecordRsn).Value & ""), 24)
                        PrArr(2) = RSet(Trim(DataSalView.Item("Pieces", RecordRsn).Value & ""), 7)
                        PrArr(3) = RSet(Trim(DataSalView.Item("Weight", RecordRsn).Value & ""), 14)
                        PrArr(4) = RSet(Trim(DataSalView.Item("Wastage", RecordRsn).Value & ""), 10)
                        PrArr(5) = RSet(Trim(DataSalView.Item("MakCharge", RecordRsn).Value & ""), 10)
                        PrArr(6) = RSet(Trim(DataSalView.Item("Rate", RecordRsn).Value & ""), 10)
                        PrArr(7) = RSet(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""), 13)
                        PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
                        PrnAmount = Val(PrnAmount) + Val(Trim(DataSalView.Item("Amount", RecordRsn).Value & ""))
                        PrnTotal = Val(PrnTotal) + Val(Trim(DataSalView.Item("Total", RecordRsn).Value & ""))
                        PrnTax = Val(PrnTax) + Val(Trim(DataSalView.Item("Tax", RecordRsn).Value & ""))
                        YPos = YPos + 1
                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
                    End If
                End If
                StartLine = StartLine + 1
            Next
            ' More than 17 item rows moves the totals to another page.
            If YPos > 17 Then
                ' As in the full layout, the loop has already walked every row. The next call
                ' draws the header again with no item rows, then the totals.
                e.HasMorePages = True
                Exit Sub
            End If

            ' This pads YPos to exactly 18 from any value up to 17, so the totals rule is always
            ' at y = 350. For example, YPos 12 runs six times and ends at 18.
            For Ctr As Integer = YPos To 17
                YPos = YPos + 1
            Next
            ' With YPos 18 the rule is at y 350, and the totals start on row 19.
            e.Graphics.DrawLine(Pens.Gray, 0, YPos * 20 + eX, 850, YPos * 20 + eX)

            PrArr(0) = LSet("", 4)
            PrArr(1) = LSet("", 24)
            PrArr(2) = RSet("", 7)
            PrArr(3) = RSet("", 14)
            PrArr(4) = RSet("", 10)
            PrArr(5) = RSet("", 10)
            PrArr(6) = LSet("Amount", 10)
            ' The Amount row is always drawn; its value cell is blank when PrnAmount is zero.
            PrArr(7) = RSet(IIf(Val(PrnAmount) = 0, "", Format(Val(PrnAmount), "0.00")), 13)

            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

            YPos = YPos + 1

            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)

            PrArr(0) = LSet("", 4)
            PrArr(1) = LSet("", 24)
            ' One GST row shows the whole PrnTax with both rates as fixed text. It is built here
            ' but drawn only when the tax is nonzero.
            PrArr(3) = LSet("CGST : 1.5%  SGST: 1.5 % ", 32)
            PrArr(4) = RSet("", 1)
            PrArr(5) = RSet("", 1)
            PrArr(6) = LSet("GST", 10)
            ' PrnTax is shown whole, not split into halves as on the full layout's two GST rows.
            PrArr(7) = RSet(IIf(Val(PrnTax) = 0, "", Format(Val(PrnTax), "0.00")), 13)
            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)
            If Val(PrnTax) <> 0 Then

                YPos = YPos + 1
                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)

                PrArr(0) = LSet("", 4)
                PrArr(1) = LSet("", 24)
                PrArr(2) = RSet("", 7)
                PrArr(3) = RSet("", 14)
                PrArr(4) = RSet("", 10)
                PrArr(5) = RSet("", 10)
                PrArr(6) = LSet("Total", 10)


                ' Total shows PrnTotal alone and is printed only together with the GST row.
                PrArr(7) = RSet(IIf(Val(PrnTotal) = 0, "", Format(Val(PrnTotal), "0.00")), 13)

                PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                YPos = YPos + 1

                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
            End If
            ' The Discount row appears only for a nonzero PrnDiscount.
            If Val(PrnDiscount) <> 0 Then
                PrArr(0) = LSet("", 4)
                PrArr(1) = LSet("", 24)
                PrArr(2) = RSet("", 7)
                PrArr(3) = RSet("", 14)
                PrArr(4) = RSet("", 10)
                PrArr(5) = RSet("", 10)
                PrArr(6) = LSet("Discount", 10)


                PrArr(7) = RSet(IIf(Val(PrnDiscount) = 0, "", Format(Val(PrnDiscount), "0.00")), 13)

                PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

                YPos = YPos + 1

                myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
            End If
            PrArr(0) = LSet("", 4)
            PrArr(1) = LSet("", 24)
            PrArr(2) = RSet("", 7)
            PrArr(3) = RSet("", 14)
            PrArr(4) = RSet("", 10)
            PrArr(5) = RSet("", 10)
            PrArr(6) = LSet("Balance", 10)


            ' Balance = PrnTotal + PrnRndOff − PrnDiscount. It is printed even when the value cell
            ' is blank for zero.
            PrArr(7) = RSet(IIf(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount) = 0, "", Format(Val(PrnTotal) + Val(PrnRndOff) - Val(PrnDiscount), "0.00")), 13)

            PrStr = PrArr(0) & " " & PrArr(1) & " " & PrArr(2) & " " & PrArr(3) & " " & PrArr(4) & " " & PrArr(5) & " " & PrArr(6) & " " & PrArr(7)

            YPos = YPos + 1

            myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
            e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
            ' Payment lines restart at row 19, the same row as the first total. They are 34
            ' characters wide from x 5, so they sit left of the total labels.
            YPos = 18
            ' Payment lines print only for a sale. On a purchase, the sales bill reference takes
            ' their place when SALES is set.
            If PURCHASE = False Then
                With DataColl
                    For RecordRsn As Integer = 0 To .RowCount - 2

                        PrnStr = Trim(.Item(0, 0).Value & "")
                        ' Details get 20 characters here and Amounts 13. Amounts print as the grid
                        ' text, with no sign change for any row.
                        PrArr(0) = LSet(Trim(.Item("Details", RecordRsn).Value & ""), 20)

                        PrArr(1) = RSet(Trim(.Item("Amounts", RecordRsn).Value & ""), 13)
                        PrStr = PrArr(0) & " " & PrArr(1)

                        YPos = YPos + 1

                        myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                        e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)

                    Next
                End With
            Else
                If SALES = True Then
                    PrStr = Trim(PrnBillNo)
                    PrArr(0) = LSet("AGAINST SALES BILLNO : ", 30)
                    PrArr(1) = PrStr
                    PrStr = PrArr(0) & " " & PrArr(1)
                    ' The reference line lands on row 19 because YPos was reset to 18 just above.
                    YPos = YPos + 1
                    myFontBold2 = New Font("Lucida Console", 9, FontStyle.Regular)
                    e.Graphics.DrawString(PrStr, myFontBold2, Brushes.Black, 5, YPos * 20 + eX)
                End If
            End If
            ' The signatures are drawn at a fixed row 27 (y = 530), whatever was printed above.
            YPos = 27
            PrnStr = "SIGNATURE"
            ' SIGNATURE goes on the right at x 700 and CUSTOMER SIGNATURE on the left at x 5, both
            ' on row 27.
            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 700, YPos * 20 + eX)
            PrnStr = "CUSTOMER SIGNATURE"
            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 5, YPos * 20 + eX)
        End If
        ' Reached only by the compact layout, which always fits on one page unless the item check
        ' above returned first.
        e.HasMorePages = False


    End Sub

End Class
