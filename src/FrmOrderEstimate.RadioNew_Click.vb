' Resets the order-estimate form for a new entry when the New option is clicked. It loads the
' session bill date, rebuilds the flex grids and list views, clears customer, order and payment
' state, fills the next estimate number and the metal rates, and then moves on to the cash-counter
' step. The session date is read first, and the form closes if it is missing, so every later step
' runs with a bill date in DtpBillDate. All rate lookups take that date, so it must be set before
' them. Headers, widths and editors are assigned by column index, so the index positions set here
' define each layout.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmOrderEstimate
    Inherits Form

    ''' <summary>
    ''' Runs the whole reset inline in one pass and has three early exits. If the session query
    ''' returns no row or an empty date, the form closes. If the logged-in user name is empty, only
    ''' a message is shown and the field and list resets after that check are not run.
    ''' </summary>
    Private Sub RadioNew_Click(sender As System.Object, e As System.EventArgs) Handles RadioNew.Click
        ' Entry mode is set to 1 before anything else runs, and the same value is assigned again
        ' once the list views have been rebuilt further down.
        EntMode = 1
        ' Order-level state is zeroed so that nothing from a previously handled order carries into
        ' the new entry.
        IntLineSet = 0
        OrderType = ""
        OrderRate = 0

        ' Customer identity fields are emptied, and the address list loses its items.
        TxtCusID.Text = ""
        TxtCell.Text = ""
        TxtNames.Text = ""
        TxtPanNo1.Text = ""
        TxtAadharNo.Text = ""
        TxtGSTNo.Text = ""
        LstAddress.Items.Clear()

        TxtStaffName.Text = ""
        ' The transaction type starts as ORDER DELIVERY on each new entry.
        CboTransactionType.Text = "ORDER DELIVERY"
        TxtOrderNo.Text = ""
        TxtOrdRepNo.Text = ""
        Dim RSDate As SqlDataReader
        Dim ColPos As Integer

        ' Takes the latest CurDate for project code 4 from DateSession through SKDATA on TranCon.
        ' Max without GROUP BY returns one row even when nothing matches, with a NULL value, so a
        ' missing session is normally caught by the empty check below rather than by Read failing.
        RSDate = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If RSDate.Read Then
            ' Concatenating with an empty string turns a DBNull value into empty text. Both a NULL
            ' and a blank date therefore fall to the failure branch instead of raising an error.
            If Trim(RSDate!Dates & "") <> "" Then
                ' The date is formatted as dd/MMM/yyyy text and converted back to a Date on
                ' assignment, which drops any time part. For example, a stored value of 14:30 on a
                ' given day becomes midnight of that day.
                DtpBillDate.Value = Format(RSDate!Dates, "dd/MMM/yyyy")

                ' Marks that a usable bill date was loaded.
                DateValid = True
            Else
                ' With no usable date the entry is blocked: DateValid is cleared, the form closes,
                ' and Exit Sub stops the handler. Close does not end the running method, so
                ' without Exit Sub the code would keep filling controls on a closing form.
                MsgBox("Date Session Failed")
                DateValid = False
                Close()
                Exit Sub
            End If
        Else
            ' Reached when the reader returns no row. The form closes and the handler stops, as in
            ' the empty-date case.
            MsgBox("Date Session Failed")
            Close()
            Exit Sub
        End If


        ' Tax types are cleared before they are added, so repeated clicks do not pile up
        ' duplicates. The first entry, LOCAL GST, becomes the shown value.
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With


        ' Unit options are refilled in the same way, but unlike CboTaxType no default is chosen
        ' here.
        With CboPCW
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")
        End With


        ' MsfSA is rebuilt as a 123-column grid holding only its header row. Clear wipes cell
        ' contents and Rows.Count = 1 drops every data row, so each click starts the sales grid
        ' empty.
        With MsfSA
            .Clear()
            .Cols.Count = 123
            .Rows.Count = 1
            ' With one row left, Rows.Count - 1 is 0, so the header names below are written into
            ' row 0.
            .Row = .Rows.Count - 1
            ' Columns 0 to 42, up to Metal, follow the same index order as the first 43 LstSales
            ' columns, except that Procode and Subcode stand where LstSales has ProName and
            ' SubName. Columns 43 to 76 carry further tag, stone and diamond details.
            .Item(.Row, 0) = "Rno"
            .Item(.Row, 1) = "TagNo"
            .Item(.Row, 2) = "Home"
            .Item(.Row, 3) = "Grsweight"
            .Item(.Row, 4) = "Lesswt"
            .Item(.Row, 5) = "Netweight"
            .Item(.Row, 6) = "Pieces"
            .Item(.Row, 7) = "Wastage"
            .Item(.Row, 8) = "MC"
            .Item(.Row, 9) = "HM"
            .Item(.Row, 10) = "Procode"
            .Item(.Row, 11) = "Subcode"
            .Item(.Row, 12) = "Counter"
            .Item(.Row, 13) = "StLine"
            .Item(.Row, 14) = "Rateid"
            .Item(.Row, 15) = "Type"
            .Item(.Row, 16) = "SalesMan"
            .Item(.Row, 17) = "SizeCode"
            .Item(.Row, 18) = "MCfix"
            .Item(.Row, 19) = "MCgm"
            .Item(.Row, 20) = "MCpcs"
            .Item(.Row, 21) = "MCper"
            .Item(.Row, 22) = "HMfix"
            .Item(.Row, 23) = "HMgm"
            .Item(.Row, 24) = "HMpcs"
            .Item(.Row, 25) = "HMper"
            .Item(.Row, 26) = "Wasfix"
            .Item(.Row, 27) = "Wasgm"
            .Item(.Row, 28) = "Waspcs"
            .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt"
            .Item(.Row, 31) = "DiamondWt"
            .Item(.Row, 32) = "StoneAmt"
            .Item(.Row, 33) = "DiamondAmt"
            .Item(.Row, 34) = "Rate"
            .Item(.Row, 35) = "Category"
            .Item(.Row, 36) = "Amount"
            .Item(.Row, 37) = "TaxPer"
            .Item(.Row, 38) = "Tax"
            .Item(.Row, 39) = "Total"
            .Item(.Row, 40) = "GRate"
            .Item(.Row, 41) = "SRate"
            .Item(.Row, 42) = "Metal"
            .Item(.Row, 43) = "StnTax"
            .Item(.Row, 44) = "DiaTax"
            .Item(.Row, 45) = "BillType"
            .Item(.Row, 46) = "RecIss"
            .Item(.Row, 47) = "Purity"
            .Item(.Row, 48) = "PureWeight"
            .Item(.Row, 49) = "DiaWt"
            .Item(.Row, 50) = "DiaWtCT"
            .Item(.Row, 51) = "DiaWtGM"
            .Item(.Row, 52) = "StnWt"
            .Item(.Row, 53) = "StnWtCT"
            .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings"
            .Item(.Row, 56) = "SalesCode"
            .Item(.Row, 57) = "SalesTaxCode"
            .Item(.Row, 58) = "DealerTagID"
            .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs"
            .Item(.Row, 61) = "TagGrsWt"
            .Item(.Row, 62) = "TagNetWt"
            .Item(.Row, 63) = "TagRateId"
            .Item(.Row, 64) = "TagDiaWt"
            .Item(.Row, 65) = "TagDiaAmt"
            .Item(.Row, 66) = "TagStWt"
            .Item(.Row, 67) = "TagStAmt"
            .Item(.Row, 68) = "TagDiaPcs"
            .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs"
            .Item(.Row, 71) = "StPcs"
            .Item(.Row, 72) = "Maker"
            .Item(.Row, 73) = "Tag_No"
            .Item(.Row, 74) = "Certificate"
            .Item(.Row, 75) = "PC"
            .Item(.Row, 76) = "IntLineset"

            ColPos = 0
            ' Every column from 0 to 76 is hidden, so these values stay with each row but never
            ' show.
            For ColPos = 0 To 76
                .Cols(ColPos).Visible = False
            Next

            ' The visible layout starts at column 77. Widths are in pixels, so Sno takes 30 and
            ' TagNo takes 80.
            .Item(.Row, 77) = "Sno"
            .Cols(77).Width = 30

            .Item(.Row, 78) = "TagNo"
            .Cols(78).Width = 80

            .Item(.Row, 79) = "P"
            .Cols(79).Width = 15

            .Item(.Row, 80) = "Product"
            ' Product cells are edited through CboSASubName. MsfSR column 80 is given the same
            ' combo, so both grids share one editor control.
            .Cols(80).Editor = CboSASubName
            .Cols(80).Width = 60

            .Item(.Row, 81) = "Qty"
            .Cols(81).Width = 50

            .Item(.Row, 82) = "Gross Wt"
            .Cols(82).Width = 75

            .Item(.Row, 83) = "Stone Wt"
            .Cols(83).Width = 60

            .Item(.Row, 84) = "Net Wt"
            .Cols(84).Width = 75

            .Item(.Row, 85) = "Rem Wt"
            .Cols(85).Width = 60

            .Item(.Row, 86) = "Stone Amt"
            .Cols(86).Width = 75

            .Item(.Row, 87) = "HM"
            .Cols(87).Width = 45

            .Item(.Row, 88) = "Method"
            .Cols(88).Width = 75

            .Item(.Row, 89) = "Rate"
            .Cols(89).Width = 60

            .Item(.Row, 90) = "Amount"
            .Cols(90).Width = 90

            .Item(.Row, 91) = "Disc"
            .Cols(91).Width = 50

            .Item(.Row, 92) = "Sales Amt"
            .Cols(92).Width = 90

            .Item(.Row, 93) = "Tax"
            .Cols(93).Width = 60

            .Item(.Row, 94) = "Total"
            .Cols(94).Width = 90

            .Item(.Row, 95) = "StaffCode"
            ' StaffCode and Remarks at 95 and 96 are hidden, while Staff at 97 stays visible.
            ' Column 97 is the last visible column of this grid.
            .Cols(95).Visible = False

            .Item(.Row, 96) = "Remarks"
            .Cols(96).Visible = False

            .Item(.Row, 97) = "Staff"
            .Cols(97).Width = 50

            ' Among 98 to 122, only 121 and 122 get names. The loop below hides the whole range,
            ' so 98 to 120 stay unnamed and hidden, and hiding 121 and 122 a second time has no
            ' further effect.
            .Item(.Row, 121) = "StockDate"
            .Cols(121).Visible = False

            .Item(.Row, 122) = "PlusDate"
            .Cols(122).Visible = False

            For ColPos = 98 To 122
                .Cols(ColPos).Visible = False
            Next

            ' The cursor is put on the header row at TagNo, column 78, and the grid takes focus.
            ' The later Focus calls on MsfPU and MsfSR move focus again, so this one does not
            ' last.
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()

        End With
        ' MsfPU is a 27-column grid holding only its header row. Its layout differs from MsfSA:
        ' Sno sits at column 0 and there are no hidden mirror columns.
        With MsfPU
            .Clear()
            .Cols.Count = 27
            .Rows.Count = 1
            .Row = .Rows.Count - 1


            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 30

            ' CboStockType is refilled from StockType before it becomes the column 1 editor, and
            ' the returned control replaces it. ISNULL makes a NULL Active count as active, while
            ' a NULL Purchase is excluded, so only rows with Purchase = 'Y' appear, sorted by
            ' name.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType From StockType where isnull(Active,'')<>'N' " &
                        "and isnull(Purchase,'')='Y' order by StockType", MainCon, "")


            .Item(.Row, 1) = "StockYype"
            .Cols(1).Width = 190
            ' Columns 1, 2 and 3 are edited through CboStockType, CboCashExchange and CboMethod.
            .Cols(1).Editor = CboStockType

            .Item(.Row, 2) = "Cash/Exchange"
            .Cols(2).Width = 80
            .Cols(2).Editor = CboCashExchange

            .Item(.Row, 3) = "Method"
            .Cols(3).Width = 80
            .Cols(3).Editor = CboMethod

            .Item(.Row, 4) = "Product"
            ' Product is hidden in this grid, although MsfSA shows its Product column.
            .Cols(4).Visible = False

            .Item(.Row, 5) = "Qty"
            .Cols(5).Width = 50

            .Item(.Row, 6) = "Gross Wt"
            .Cols(6).Width = 75

            .Item(.Row, 7) = "Wastage"
            .Cols(7).Width = 60

            .Item(.Row, 8) = "Purity"
            .Cols(8).Width = 50

            .Item(.Row, 9) = "Touch"
            .Cols(9).Width = 50

            .Item(.Row, 10) = "Copper"
            .Cols(10).Width = 50

            .Item(.Row, 11) = "NetWt"
            .Cols(11).Width = 75

            .Item(.Row, 12) = "StoneAmt"
            .Cols(12).Width = 70

            .Item(.Row, 13) = "Rate"
            .Cols(13).Width = 60

            .Item(.Row, 14) = "Amount"
            .Cols(14).Width = 90

            .Item(.Row, 15) = "Tax"
            .Cols(15).Width = 60

            .Item(.Row, 16) = "Total"
            .Cols(16).Width = 90

            .Item(.Row, 17) = "Staff"
            .Cols(17).Width = 50

            .Item(.Row, 18) = "Metal"
            ' Metal and the code and tax-rate columns from 18 to 23 are hidden, so these values
            ' stay with each row out of view.
            .Cols(18).Visible = False

            .Item(.Row, 19) = "CategoryCode"
            .Cols(19).Visible = False

            .Item(.Row, 20) = "TaxPer"
            .Cols(20).Visible = False

            .Item(.Row, 21) = "SalesCode"
            .Cols(21).Visible = False

            .Item(.Row, 22) = "STaxCode"
            .Cols(22).Visible = False

            .Item(.Row, 23) = "StockTypeCode"
            .Cols(23).Visible = False

            ' Remarks, EstNo and StoneWt at 24 to 26 get names but no width or visibility setting.
            ' They keep the grid defaults and so remain visible.
            .Item(.Row, 24) = "Remarks"

            .Item(.Row, 25) = "EstNo"

            .Item(.Row, 26) = "StoneWt"

            ' Focus goes to column 1 of the header row, and it moves on again when MsfSR is
            ' focused below.
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()

        End With
        ' MsfSR is built column for column like MsfSA, including the shared Product editor. A
        ' layout change to one grid needs the same change in the other if the two are to stay
        ' aligned.
        With MsfSR
            .Clear()
            .Cols.Count = 123
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Item(.Row, 1) = "TagNo"
            .Item(.Row, 2) = "Home"
            .Item(.Row, 3) = "Grsweight"
            .Item(.Row, 4) = "Lesswt"
            .Item(.Row, 5) = "Netweight"
            .Item(.Row, 6) = "Pieces"
            .Item(.Row, 7) = "Wastage"
            .Item(.Row, 8) = "MC"
            .Item(.Row, 9) = "HM"
            .Item(.Row, 10) = "Procode"
            .Item(.Row, 11) = "Subcode"
            .Item(.Row, 12) = "Counter"
            .Item(.Row, 13) = "StLine"
            .Item(.Row, 14) = "Rateid"
            .Item(.Row, 15) = "Type"
            .Item(.Row, 16) = "SalesMan"
            .Item(.Row, 17) = "SizeCode"
            .Item(.Row, 18) = "MCfix"
            .Item(.Row, 19) = "MCgm"
            .Item(.Row, 20) = "MCpcs"
            .Item(.Row, 21) = "MCper"
            .Item(.Row, 22) = "HMfix"
            .Item(.Row, 23) = "HMgm"
            .Item(.Row, 24) = "HMpcs"
            .Item(.Row, 25) = "HMper"
            .Item(.Row, 26) = "Wasfix"
            .Item(.Row, 27) = "Wasgm"
            .Item(.Row, 28) = "Waspcs"
            .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt"
            .Item(.Row, 31) = "DiamondWt"
            .Item(.Row, 32) = "StoneAmt"
            .Item(.Row, 33) = "DiamondAmt"
            .Item(.Row, 34) = "Rate"
            .Item(.Row, 35) = "Category"
            .Item(.Row, 36) = "Amount"
            .Item(.Row, 37) = "TaxPer"
            .Item(.Row, 38) = "Tax"
            .Item(.Row, 39) = "Total"
            .Item(.Row, 40) = "GRate"
            .Item(.Row, 41) = "SRate"
            .Item(.Row, 42) = "Metal"
            .Item(.Row, 43) = "StnTax"
            .Item(.Row, 44) = "DiaTax"
            .Item(.Row, 45) = "BillType"
            .Item(.Row, 46) = "RecIss"
            .Item(.Row, 47) = "Purity"
            .Item(.Row, 48) = "PureWeight"
            .Item(.Row, 49) = "DiaWt"
            .Item(.Row, 50) = "DiaWtCT"
            .Item(.Row, 51) = "DiaWtGM"
            .Item(.Row, 52) = "StnWt"
            .Item(.Row, 53) = "StnWtCT"
            .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings"
            .Item(.Row, 56) = "SalesCode"
            .Item(.Row, 57) = "SalesTaxCode"
            .Item(.Row, 58) = "DealerTagID"
            .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs"
            .Item(.Row, 61) = "TagGrsWt"
            .Item(.Row, 62) = "TagNetWt"
            .Item(.Row, 63) = "TagRateId"
            .Item(.Row, 64) = "TagDiaWt"
            .Item(.Row, 65) = "TagDiaAmt"
            .Item(.Row, 66) = "TagStWt"
            .Item(.Row, 67) = "TagStAmt"
            .Item(.Row, 68) = "TagDiaPcs"
            .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs"
            .Item(.Row, 71) = "StPcs"
            .Item(.Row, 72) = "Maker"
            .Item(.Row, 73) = "Tag_No"
            .Item(.Row, 74) = "Certificate"
            .Item(.Row, 75) = "PC"
            .Item(.Row, 76) = "IntLineset"

            ColPos = 0
            ' Columns 0 to 76 are hidden here in the same way as in MsfSA.
            For ColPos = 0 To 76
                .Cols(ColPos).Visible = False
            Next

            .Item(.Row, 77) = "Sno"
            .Cols(77).Width = 30

            .Item(.Row, 78) = "TagNo"
            .Cols(78).Width = 80

            .Item(.Row, 79) = "P"
            .Cols(79).Width = 15

            .Item(.Row, 80) = "Product"
            .Cols(80).Editor = CboSASubName
            .Cols(80).Width = 60

            .Item(.Row, 81) = "Qty"
            .Cols(81).Width = 50

            .Item(.Row, 82) = "Gross Wt"
            .Cols(82).Width = 75

            .Item(.Row, 83) = "Stone Wt"
            .Cols(83).Width = 60

            .Item(.Row, 84) = "Net Wt"
            .Cols(84).Width = 75

            .Item(.Row, 85) = "Rem Wt"
            .Cols(85).Width = 60

            .Item(.Row, 86) = "Stone Amt"
            .Cols(86).Width = 75

            .Item(.Row, 87) = "HM"
            .Cols(87).Width = 45

            .Item(.Row, 88) = "Method"
            .Cols(88).Width = 75

            .Item(.Row, 89) = "Rate"
            .Cols(89).Width = 60

            .Item(.Row, 90) = "Amount"
            .Cols(90).Width = 90

            .Item(.Row, 91) = "Disc"
            .Cols(91).Width = 50

            .Item(.Row, 92) = "Sales Amt"
            .Cols(92).Width = 90

            .Item(.Row, 93) = "Tax"
            .Cols(93).Width = 60

            .Item(.Row, 94) = "Total"
            .Cols(94).Width = 90

            .Item(.Row, 95) = "StaffCode"
            .Cols(95).Visible = False

            .Item(.Row, 96) = "Remarks"
            .Cols(96).Visible = False

            .Item(.Row, 97) = "Staff"
            .Cols(97).Width = 50

            .Item(.Row, 121) = "StockDate"
            .Cols(121).Visible = False

            .Item(.Row, 122) = "PlusDate"
            .Cols(122).Visible = False

            ' Columns 98 to 122 are hidden, matching MsfSA.
            For ColPos = 98 To 122
                .Cols(ColPos).Visible = False
            Next

            ' MsfSR is the last grid focused in this handler, so focus ends on its column 78
            ' unless the cash-counter step at the end moves it.
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()

        End With

        With LstStone

            ' ListView.Clear removes both the items and the columns. That lets the columns be
            ' added again on every click without doubling.
            .Clear()
            .Items.Clear()
            ' This first LstStone layout is wiped by the second Clear further down and rebuilt
            ' with StProName and StSubName. The later block is therefore the layout LstStone holds
            ' when the handler finishes.
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' Zero-width columns such as Procode and Subcode keep their place in the index order
            ' but take no screen space.
            .Columns.Add("Procode", 0, HorizontalAlignment.Right)
            .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneCalc", 75, HorizontalAlignment.Left)
            .Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 40, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("BillType", 75, HorizontalAlignment.Right)
            .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("Settings", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("TagType", 75, HorizontalAlignment.Right)
            .Columns.Add("StTagType", 75, HorizontalAlignment.Right)
            .Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            .Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right)
            .Columns.Add("Maker", 75, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            .Columns.Add("PC", 75, HorizontalAlignment.Left)
            .Columns.Add("IntLineset", 75, HorizontalAlignment.Left)
        End With


        ' The estimate number starts at 0, so a missing or NULL maximum yields 1 after the
        ' increment below.
        TxtRecIssNo.Text = 0
        Dim RsEstimate As SqlDataReader
        ' Reads the highest OrderDeliveryEstNo in BControl. As an aggregate this gives one row,
        ' which is NULL when no value is stored.
        RsEstimate = SKDATA("Select max(OrderDeliveryEstNo) EstNo from BControl", TranCon)
        If RsEstimate.Read Then
            If Not RsEstimate.Item("EstNo") Is DBNull.Value Then
                ' Val turns the stored value into a number; for example, a maximum of 57 shows
                ' here as 57.
                TxtRecIssNo.Text = Val(RsEstimate.Item("EstNo"))
            End If
        End If
        ' The estimate reader is closed once its single value has been read, but only if it is
        ' still open.
        If RsEstimate.IsClosed = False Then RsEstimate.Close()
        ' The next number is the maximum plus one. A stored 57 gives 58, and an empty or NULL
        ' result gives 0 + 1 = 1.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1


        ' Gold and silver rates for the bill date are looked up as follows. The rate code comes
        ' from SKPARAMCONTROL as a ParamDouble and passes through Val. The bullionJewel result is
        ' run through Val again and shown with two decimals, so a non-numeric result shows as 0.00
        ' and 6250.5 shows as 6250.50.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")


        ' The server gold and silver rates are copied from the boxes just filled, so they match
        ' what is shown. The platinum rate has no box and is computed straight from its own rate
        ' code with the same formatting.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' calc1 runs only after the rate boxes and server rates are set, and before the advance,
        ' payment and customer fields below are cleared.
        Call calc1()
        ' The user name and code are copied from the labels on the main form.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text

        ' An empty user name stops the handler here with a message. The grids, the estimate number
        ' and the first LstStone layout are already rebuilt by then. The payment and customer
        ' fields, the later list views and the cash-counter step are not reached.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
            Exit Sub
        End If

        ' The customer code, order number and due-date text are reset, so the new entry starts
        ' with no customer or order attached.
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""

        ' The advance text and both advance totals, weight and amount, go back to empty and zero.
        TxtAdvance.Text = ""
        AdvWt = 0
        AdvAmt = 0

        ' The boxes for balance, cash, cheque, card, chit, bank, discount and customer details are
        ' emptied for the new entry.
        TxtBalance.Text = ""
        TxtBankCharges.Text = ""
        TxtBankTotAmt.Text = ""
        TxtBankTotNos.Text = ""
        TxtCash.Text = ""
        TxtCheque.Text = ""
        TxtChitCard.Text = ""
        TxtChitTotAmt.Text = ""
        TxtChitTotNos.Text = ""
        TxtChqAmt.Text = ""
        TxtChqNo.Text = ""
        TxtCreditBalance.Text = ""
        TxtCreditCard.Text = ""
        TxtCreditCardAmt.Text = ""
        TxtCreditCardCharges.Text = ""
        TxtCreditCardNo.Text = ""
        TxtCreditCardTotAmt.Text = ""
        TxtCreditCardTotNos.Text = ""
        TxtCusCode.Text = ""
        TxtDiscount.Text = ""
        TxtDisc.Text = ""
        TxtName.Text = ""
        ' Both date boxes are reset to the blank placeholder pattern rather than to an empty
        ' string.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"
        ' The customer grid is cleared and hidden.
        cusflx.Clear()
        cusflx.Visible = False

        ' LstChit is cleared here and again when its columns are rebuilt below. LstCollection is
        ' only cleared and gets no columns in this handler.
        LstChit.Clear()
        LstCollection.Clear()
        ' The card, bank and chit lists share a positional pattern: count, name, amount and F at
        ' indices 0 to 3, AccCode at 8 and Flag at 10 in each. Because Clear drops the old
        ' columns, the set is rebuilt from scratch on every click.
        With LstCreditCard
            .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
        End With
        With LstBank
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            ' CardCode has zero width, so it holds a value in each row without showing.
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        With LstChit
            .Clear()
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("SavNo", 110, HorizontalAlignment.Left)
            .Columns.Add("TotAmt", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Bonus", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 80, HorizontalAlignment.Left)
            .Columns.Add("Scheme", 75, HorizontalAlignment.Right)
            .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            ' Column 9 has no header, which keeps AccCode at 8 and Flag at 10, matching the card
            ' and bank lists.
            .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)
        End With

        ' The address, phone, cell, PAN, care-of and door-number boxes are cleared.
        TxtAddress1.Text = ""
        TxtAddress2.Text = ""
        TxtAddress3.Text = ""
        TxtPincode.Text = ""
        TxtPhone.Text = ""

        TxtCellNo.Text = ""
        TxtPanNo.Text = ""
        TxtCo.Text = ""
        TxtDoorNo.Text = ""

        ' The other-amount, round-off, balance-to-be and slip-number boxes are emptied, and the
        ' order advance goes back to zero.
        TxtOtherAmt.Text = ""
        TxtRoundOff.Text = ""
        TxtToBeBalance.Text = ""

        TxtSlipNo.Text = ""

        OrdAdvance = 0
        ' In the customer items list, ProCode and SubProCode have zero width, so their codes
        ' travel with each row without showing.
        With LstCustomerThings
            .Clear()
            .Items.Clear()
            .Columns.Add("No", 50, HorizontalAlignment.Left)
            .Columns.Add("ProName", 250, HorizontalAlignment.Left)
            .Columns.Add("SubProName", 250, HorizontalAlignment.Left)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Left)
            .Columns.Add("SubProCode", 0, HorizontalAlignment.Left)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("GrsWt", 100, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 100, HorizontalAlignment.Right)
            .Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 100, HorizontalAlignment.Right)
            .Columns.Add("Total", 150, HorizontalAlignment.Right)
            .Columns.Add("Remarks", 250, HorizontalAlignment.Right)
            .Columns.Add("EstNo", 250, HorizontalAlignment.Right)

            ' The list is placed and sized in pixels on each click, 918 by 240 at 54, 221,
            ' replacing whatever position it had before.
            .Left = 54
            .Top = 221
            .Width = 918
            .Height = 240

        End With

        FrameFinal.Visible = False
        ' Entry mode 1 is assigned again at this point, after the list views above have been
        ' rebuilt.
        EntMode = 1


        ' The bullion boxes use bullion with the bill date, the fixed argument 100, and G for the
        ' gold box or S for the silver box. Each result goes through Val and is shown with two
        ' decimals.
        TxtGoldBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "G")), "0.00")
        TxtSilverBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "S")), "0.00")
        ' These repeat the earlier rate calls for the same bill date. ServerGRate and ServerSRate,
        ' copied before calc1, are not updated from them.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' LstSales gets 89 columns: 79 named ones at 0 to 78, six unnamed zero-width ones at 79 to
        ' 84, then DISC, SALAMT, SALTAX and TOTAL at 85 to 88. The blank columns hold those four
        ' at fixed indices, so removing any blank column would shift them.
        With LstSales
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right)
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right)
            .Columns.Add("LessWt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            ' EstNo, CusCode, ProCode and SubCode sit at indices 43 to 46, directly after Metal at
            ' 42.
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            ' SalesCode and STaxCode have zero width, so they stay hidden but can still be reached
            ' by index.
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Dea_TagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            .Columns.Add("PC", 75, HorizontalAlignment.Left)

            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)

            .Columns.Add("DISC", 75, HorizontalAlignment.Left)
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)
        End With

        ' This is the final LstStone layout. Clear drops the columns added earlier, so only these
        ' 21 remain, with ProCode and SubCode hidden at 19 and 20.
        With LstStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("StProName", 275, HorizontalAlignment.Left)
            .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Calc", 75, HorizontalAlignment.Left)
            .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 0, HorizontalAlignment.Right)
        End With

        ' LstPurchase repeats LstSales column for column, 89 in all, with DISC to TOTAL at 85 to
        ' 88. Its tag column is named DeaTagID where LstSales has Dea_TagID.
        With LstPurchase
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right)
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Lesswt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)
            .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)
            .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("DeaTagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)
            .Columns.Add("PC", 75, HorizontalAlignment.Left)

            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)

            .Columns.Add("DISC", 75, HorizontalAlignment.Left)
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)
        End With

        ' LstPurStone matches the final LstStone layout: 21 columns, with ProCode and SubCode
        ' hidden at 19 and 20.
        With LstPurStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("StProName", 275, HorizontalAlignment.Left)
            .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right)
            .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Calc", 75, HorizontalAlignment.Left)
            .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right)
            .Columns.Add("SubCode", 0, HorizontalAlignment.Right)


        End With


        ' The view frame is hidden, so the new entry starts with it closed.
        FrameView.Visible = False


        ' With no counter chosen and exactly one item in the list, that item is picked and
        ' CboCashCounter_KeyDown is called directly with E1. With zero or several items the combo
        ' takes focus instead, so the user chooses.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                Call CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            ' A counter already in the box goes straight to the same KeyDown handler, without any
            ' change to the selection.
            Call CboCashCounter_KeyDown(CboCashCounter, E1)
        End If

    End Sub
End Class
