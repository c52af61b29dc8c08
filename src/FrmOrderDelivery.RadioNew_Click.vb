' Resets the order-delivery form to a blank entry when the "new" radio button is clicked. It
' clears customer, order and payment fields, and reads the current session date from DateSession.
' If no session date is found it closes the form before anything else is set up. Otherwise it
' rebuilds the header rows of the C1FlexGrid grids (MsfSA, MsfPU, MsfSR, MsfChit) and the column
' sets of the ListViews, takes the next bill number from Category, and loads the metal rates for
' the bill date. It checks that a user is logged in on the main form, then passes control to the
' cash-counter key handler. The order matters: the rate lookups read DtpBillDate, so the date must
' be loaded first, and each SqlDataReader is closed before the next query runs.
Imports System.Data.SqlClient
Imports ADODB
Imports System.Math
Imports System.Drawing.Imaging
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Click handler for RadioNew. It works only on form-level fields and controls, plus three
    ''' database queries: DateSession on TranCon, and StockType and Category on MainCon. It has two
    ''' early exits. A missing session date closes the form. A blank user name stops the setup
    ''' partway but leaves the form open.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        ' EntMode gets the value 1 before the date check, so it already holds that value if the
        ' handler leaves early. The same value is written again near the end.
        EntMode = 1
        TxtPrivilegeID.Text = ""
        TxtPrivilegeName.Text = ""
        LblPrivilege.Text = ""
        TxtRemarks.Text = ""
        ' These form-level fields keep values from the previous entry, so they are zeroed before
        ' the new one starts.
        IntLineSet = 0
        OrderType = ""
        OrderRate = 0
        TxtCusID.Text = ""
        TxtCell.Text = ""
        TxtNames.Text = ""
        TxtPanNo1.Text = ""
        TxtAadharNo.Text = ""
        TxtGSTNo.Text = ""
        ' The address list is emptied rather than removed, so a new customer's addresses can be
        ' added to it again.
        LstAddress.Items.Clear()
        TxtStaffName.Text = ""
        ' ClsCashDenomination runs before the date check, so its effect stays in place even if the
        ' form then closes for a failed date session.
        ClsCashDenomination()
        ' Sets the combo's text directly instead of picking an item, so the value shows even if it
        ' is not in the item list.
        CboTransactionType.Text = "ORDER DELIVERY"
        TxtOrderNo.Text = ""
        TxtOrdRepNo.Text = ""
        Dim MasterContactDate As SqlDataReader
        ' MAX without GROUP BY returns one row even when no DateSession rows exist for ProjectCode
        ' 4. In that case the Dates column is NULL, and the empty-text test below catches it.
        MasterContactDate = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If MasterContactDate.Read = True Then
            ' Appending "" to the field turns a NULL date into an empty string, so Trim can
            ' compare it with "" without an invalid-cast error.
            If Trim(MasterContactDate("Dates") & "") <> "" Then
                ' Formatting to "dd/MMM/yyyy" and assigning the string back to Value drops any
                ' time-of-day part. DtpBillDate then holds just the session date, which all later
                ' rate lookups are keyed on.
                DtpBillDate.Value = Format(MasterContactDate("Dates"), "dd/MMM/yyyy")
                ' DateValid is a form-level flag recording that a session date was found.
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                ' The reader is closed before Close() so it is not left open on TranCon. Exit Sub
                ' then skips all the grid, list and rate setup below.
                MasterContactDate.Close()
                Close()
                Exit Sub
            End If
        Else
            ' Same failure path for the case where the reader returns no row at all.
            MsgBox("Date Session Failed")
            MasterContactDate.Close()
            Close()
            Exit Sub
        End If
        ' A SqlConnection without multiple active result sets allows one open reader at a time, so
        ' this reader must be closed before any other query uses TranCon.
        MasterContactDate.Close()

        ' The combo is cleared before the three tax types are added, so clicking New again does
        ' not duplicate the items. The first item, LOCAL GST, becomes the default.
        With CboTaxType
            .Items.Clear()
            .Items.Add("LOCAL GST")
            .Items.Add("OTHERSTATE")
            .Items.Add("EXEMPTED")
            .Text = .Items(0)
        End With
        ' Refilled the same way to avoid duplicates. No default is picked, so the combo's text is
        ' not changed here.
        With CboPCW
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")

        End With


        ' MsfSA has 121 columns (indices 0 to 120) and only its header row. Columns 0 to 76 hold
        ' hidden per-line data whose captions match the sales ListView fields. Columns 77 to 97
        ' are the visible entry columns, and 98 to 120 are hidden and have no caption.
        With MsfSA
            .Clear()
            .Cols.Count = 121
            .Rows.Count = 1
            ' With Rows.Count set to 1, Row becomes 0, so every .Item(.Row, n) below writes a
            ' header caption, not data.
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
            Dim I As Integer
            ' Hides the first 77 data columns. They still hold values and can be read by index,
            ' but the user never sees or edits them.
            For I = 0 To 76
                .Cols(I).Visible = False
            Next

            ' The visible part of the grid starts at column 77. Any code that reads cells by
            ' number must keep these indices in line with the captions set here.
            .Item(.Row, 77) = "Sno"
            .Cols(77).Width = 30
            .Item(.Row, 78) = "TagNo"
            .Cols(78).Width = 80
            .Item(.Row, 79) = "P"
            .Cols(79).Width = 15
            .Item(.Row, 80) = "Product"
            ' The Product cell is edited through the CboSASubName drop-down. MsfSR uses the same
            ' combo instance for its column 80.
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
            ' StaffCode and Remarks stay in the grid but are hidden. Only the Staff column, 97, is
            ' shown.
            .Item(.Row, 96) = "Remarks"
            .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff"
            .Cols(97).Width = 50
            ' Columns 98 to 120 get no caption and are hidden, so MsfSA shows nothing past the
            ' Staff column.
            For I = 98 To 120
                .Cols(I).Visible = False
            Next
            ' Puts the current cell on the header row at the TagNo column. The Focus calls made
            ' later on MsfPU and MsfSR move the input focus away again.
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()
        End With
        ' MsfPU has 27 columns (0 to 26), just one header row, and drop-down editors on columns 1
        ' to 3.
        With MsfPU
            .Clear()
            .Cols.Count = 27
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 30
            ' Refills CboStockType before it is set as the column 1 editor. A NULL Active value
            ' counts as active through isnull(...,''), but a NULL Purchase value is left out,
            ' because '' is not 'Y'. The nolock hint reads the table without waiting on other
            ' transactions' locks.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
            .Item(.Row, 1) = "StockYype"
            .Cols(1).Width = 190
            ' Cells in StockYype, Cash/Exchange and Method are edited through their combos, so the
            ' values come from each combo's item list.
            .Cols(1).Editor = CboStockType
            .Item(.Row, 2) = "Cash/Exchange"
            .Cols(2).Width = 80
            .Cols(2).Editor = CboCashExchange
            .Item(.Row, 3) = "Method"
            .Cols(3).Width = 80
            .Cols(3).Editor = CboMethod
            .Item(.Row, 4) = "Product"
            ' Product is stored but hidden in this grid. Stock type is chosen instead.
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
            ' Metal, category, tax-rate and code columns are kept hidden for the line
            ' calculations.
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
            ' No width or visibility is set here for Remarks, EstNo and StoneWt.
            .Item(.Row, 24) = "Remarks"
            .Item(.Row, 25) = "EstNo"
            .Item(.Row, 26) = "StoneWt"
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With

        ' MsfSR is laid out like MsfSA for columns 0 to 97, so a line can be read from either grid
        ' with the same column indices.
        With MsfSR

            .Clear()
            .Cols.Count = 121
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
            For I = 0 To 76
                .Cols(I).Visible = False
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
            ' Columns 98 to 104 hold hidden discount and customer-code values, unlike MsfSA, which
            ' has no captions there.
            .Item(.Row, 98) = "Discount"
            .Cols(98).Visible = False
            .Item(.Row, 99) = "AmtBeforeDiscount"
            .Cols(99).Visible = False
            .Item(.Row, 100) = "TaxBeforeDiscount"
            .Cols(100).Visible = False
            .Item(.Row, 101) = "TotalBeforeDiscount"
            .Cols(101).Visible = False
            .Item(.Row, 102) = "DiscFlag"
            .Cols(102).Visible = False
            .Item(.Row, 103) = "DiscVal"
            .Cols(103).Visible = False
            .Item(.Row, 104) = "TCusCode"
            .Cols(104).Visible = False
            ' Covers 98 to 104 again along with the uncaptioned 105 to 120, so every column past
            ' Staff is hidden.
            For I = 98 To 120
                .Cols(I).Visible = False
            Next

            ' MsfSR gets focus last among the grids, so MsfSA and MsfPU lose the focus set
            ' earlier.
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()
        End With

        ' The chit grid has 14 columns (0 to 13) and one header row. It is not given focus.
        With MsfChit
            .Clear()
            .Rows.Count = 1
            .Cols.Count = 14
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "SavNo"
            .Item(.Row, 2) = "Weight"
            .Item(.Row, 3) = "Was%"
            .Item(.Row, 4) = "MC%"
            ' MC%, MCGM, WasGM, WasPer and Rate are hidden; the rest show with default widths.
            .Cols(4).Visible = False
            .Item(.Row, 5) = "Wastage"
            .Item(.Row, 6) = "MC"
            .Item(.Row, 7) = "WasVal"
            .Item(.Row, 8) = "MCVal"
            .Item(.Row, 9) = "MCGM"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "WasGM"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "WasPer"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "Rate"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "AdjtWt"
        End With
        TxtChitDiscount.Text = ""
        ' ListView.Clear drops both columns and items, so the Columns.Add calls rebuild the layout
        ' from nothing and repeated clicks do not pile up columns. A width of 0 keeps a column,
        ' such as Procode or Subcode, present but invisible.
        With LstStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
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

        ' Starts at 0 so that, when Category gives no row or a NULL maximum, the increment below
        ' yields 1.
        TxtRecIssNo.Text = 0

        Dim MasterBillNoNew As SqlDataReader
        ' The new number comes from the highest SaleBillNo stored in Category, read on MainCon
        ' rather than TranCon.
        MasterBillNoNew = SKDATA("Select max(SaleBillNo) EstNo from Category", MainCon)

        If MasterBillNoNew.Read Then
            ' Val turns the database value into a number. The DBNull check leaves the 0 above in
            ' place for an empty table.
            If MasterBillNoNew("EstNo") IsNot DBNull.Value Then TxtRecIssNo.Text = Val(MasterBillNoNew("EstNo"))
        End If
        ' IsClosed guards the Close so an already-closed reader is not touched.
        If Not MasterBillNoNew.IsClosed Then MasterBillNoNew.Close()

        ' Next number is the maximum plus one. For example, a maximum of 57 gives 58, and no rows
        ' gives 0 + 1 = 1. Val also treats blank text as 0.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' bullionJewel is looked up by the bill date text and a rate code from SKPARAMCONTROL,
        ' taking the SRate value. Val then Format "0.00" gives two decimals: 6123.5 becomes
        ' "6123.50", and a non-numeric result becomes "0.00".
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' The text boxes are already rounded to two decimals, so these form-level copies hold the
        ' same rounded gold and silver rates.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ' The platinum rate is stored only in ServerPRate. No text box shows it.
        ServerPRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' calc1 runs after the rate boxes are filled and before the login check, so it sees the
        ' new rates and the emptied grids.
        calc1()
        ' The user name and code are copied from the main form's labels.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' A blank user name stops the handler here. Unlike the date failure, the form stays open,
        ' and the payment fields, list views below and the cash-counter step are not reset.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
            Exit Sub
        End If

        ' The customer code, order number and due date carried over from a previous entry are
        ' cleared.
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        TxtAdvance.Text = ""
        ' AdvWt is a form-level number, so it is reset separately from the advance text box.
        AdvWt = 0
        TxtBalance.Text = ""
        TxtBankCharges.Text = ""
        TxtBankTotAmt.Text = ""
        TxtBankTotNos.Text = ""
        TxtCash.Text = ""
        TxtCheque.Text = ""
        TxtVoucherNo.Text = ""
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
        TxtCardDet.Text = ""
        TxtCreditCardTotAmt.Text = ""
        TxtCreditCardTotNos.Text = ""
        TxtCusCode.Text = ""
        TxtDiscount.Text = ""
        TxtDisc.Text = ""
        TxtName.Text = ""
        ' The child's birth date and wedding date get the underscore placeholder text, so no date
        ' is shown as entered.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"
        ' The customer lookup grid is emptied and hidden until a new search fills it.
        cusflx.Clear()
        cusflx.Visible = False
        ' LstChit is cleared here and gets its columns again further down. LstCollection is only
        ' cleared in this handler.
        LstChit.Clear()
        LstCollection.Clear()
        ' The credit-card list has 13 columns. CardCode is kept at width 0, and the caption
        ' "CardName" appears twice, at index 1 and at index 12.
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
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With

        ' LstBank has the same 13-column shape as LstCreditCard, so Amount is at index 2, Flag at
        ' 10 and CardCode at 11 in both lists.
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
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        ' The chit list has 12 columns, and the one at index 9 has a blank caption.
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
            .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)
        End With

        TxtAddress1.Text = ""
        TxtAddress2.Text = ""
        TxtAddress3.Text = ""
        TxtPincode.Text = ""
        TxtPhone.Text = ""
        TxtCellNo.Text = ""
        TxtPanNo.Text = ""
        TxtCo.Text = ""
        TxtDoorNo.Text = ""
        ' Other amounts, round-off, balance and slip number are cleared with the address fields.
        TxtOtherAmt.Text = ""
        TxtRoundOff.Text = ""
        TxtToBeBalance.Text = ""
        TxtSlipNo.Text = ""
        ' OrdAdvance is the form-level numeric advance, kept apart from TxtAdvance, which was
        ' cleared above.
        OrdAdvance = 0
        ' Besides its columns, this list's position and size are set in code, in pixels relative
        ' to its container, so changes in the designer are overridden on every New click.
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
            .Left = 54
            .Top = 221
            .Width = 918
            .Height = 240
        End With

        ' The final-settlement frame is hidden until the entry reaches that stage.
        FrameFinal.Visible = False
        EntMode = 1
        ' The gold and silver bullion boxes come from bullion, passing the bill date, 100 and the
        ' metal letter "G" or "S", then Val and two-decimal formatting.
        TxtGoldBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "G")), "0.00")
        TxtSilverBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "S")), "0.00")
        ' These repeat the gold and silver lookups made above with the same arguments. ServerGRate
        ' and ServerSRate are not set again, so they keep the earlier values.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")


        ' The sales list columns are addressed by position, so their order, including the six
        ' zero-width unnamed columns before DISC, must stay fixed for code that reads SubItems by
        ' index.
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


        ' Because Clear drops every column, this is the layout LstStone has once the handler
        ' finishes. Product and subproduct codes sit at the end with width 0.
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
        ' LstPurchase has the same columns in the same order as LstSales, with only the dealer tag
        ' caption spelled differently, so a line keeps its indices in either list.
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

        ' LstPurStone matches the final LstStone layout column for column.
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
        FrameView.Visible = False
        ' With a blank cash counter, a single item is picked and the key handler runs at once.
        ' With zero items or more than one, focus goes to the combo so the user can choose.
        ' Example: one counter is chosen automatically, while two counters wait for the user.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)

                ' The counter's KeyDown handler is called directly, passing E1, the same as when
                ' the user presses a key in the combo.
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            ' An existing counter choice is kept, and the handler runs for it straight away.
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub
End Class
