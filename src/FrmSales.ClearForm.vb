' Resets the sales form to a blank bill in one pass, and is meant to run before a new entry
' starts. It clears the customer, staff and payment text boxes. It rebuilds the header row and
' column layout of the MsfSA, MsfPU, MsfSR, MsfChit and MsfAdvance grids and of every list view,
' leaving each grid with only its header row. It sets the next bill number to the highest
' SaleBillNo in Category plus one and loads the metal rates for the bill date. Hidden columns are
' placed by fixed index, so any code reading a cell or subitem by number depends on the order
' built here.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub Cls()
        ' Entry mode goes back to 1 before anything else. ClsCashDenomination runs first so the
        ' cash breakdown is empty before the rest of the form is reset. EntMode is set to 1 again
        ' further down, after the rate lookups.
        EntMode = 1 : ClsCashDenomination()
        TxtPrivilegeID.Text = "" : TxtPrivilegeName.Text = "" : LblPrivilege.Text = "" : TxtRemarks.Text = ""
        TxtCrOpeBalance.Text = "" : LblSavExist.Text = "" : TxtLastVisitDate.Text = ""
        ' IntLineSet is zeroed here together with the identity fields. MsfSA and MsfSR also carry
        ' a hidden column headed IntLineset at index 76.
        IntLineSet = 0 : TxtPanNo1.Text = "" : TxtPanNo.Text = "" : TxtAadharNo.Text = "" : TxtGSTNo.Text = ""
        TxtCusID.Text = "" : TxtCell.Text = "" : TxtNames.Text = "" : LstAddress.Items.Clear()
        TxtName.Text = "" : CboSalutation.Text = "" : TxtCusCode.Text = ""
        TxtAddress1.Text = "" : TxtAddress2.Text = "" : TxtAddress3.Text = ""
        TxtPanNo.Text = "" : CboOccupation.Text = "" : TxtCellNo.Text = "" : TxtPhone.Text = "" : TxtPincode.Text = ""
        ' cusflx is hidden now and is also cleared further down, after the user check. If that
        ' check exits early, the grid stays hidden but keeps its old contents.
        TxtCo.Text = "" : TxtDoorNo.Text = "" : cusflx.Visible = False : TxtStaffName.Text = "" : TxtCrStaff.Text = "" : TxtRefStaff.Text = ""
        ' Sno is only a loop counter, reused by every column-hiding loop on the grids below.
        Dim Sno As Integer
        ' A cleared form always starts with the transaction type set to SALES.
        CboTransactionType.Text = "SALES"
        ' The unit combo is emptied before the three choices are added, so repeated calls never
        ' duplicate items.
        With CboPCW : .Items.Clear() : .Items.Add("PIECES") : .Items.Add("GRAM") : .Items.Add("CARAT") : End With
        With MsfSA
            ' Clear followed by Rows.Count = 1 leaves only row 0, the header row. Setting .Row to
            ' Rows.Count - 1 therefore points at row 0, and every .Item(.Row, n) that follows
            ' writes a header caption. Cols.Count = 125 gives indexes 0 to 124.
            .Clear() : .Cols.Count = 125 : .Rows.Count = 1 : .Row = .Rows.Count - 1
            ' Columns 0 to 76 are hidden storage for each tag line, holding weights, rate ids,
            ' charge splits, tax and tag details. The exact order matters because the values are
            ' addressed by index.
            .Item(.Row, 0) = "EstNo" : .Item(.Row, 1) = "TagNo" : .Item(.Row, 2) = "Home" : .Item(.Row, 3) = "Grsweight"
            .Item(.Row, 4) = "Lesswt" : .Item(.Row, 5) = "Netweight" : .Item(.Row, 6) = "Pieces" : .Item(.Row, 7) = "Wastage"
            .Item(.Row, 8) = "MC" : .Item(.Row, 9) = "HM" : .Item(.Row, 10) = "Procode" : .Item(.Row, 11) = "Subcode"
            .Item(.Row, 12) = "Counter" : .Item(.Row, 13) = "StLine" : .Item(.Row, 14) = "Rateid" : .Item(.Row, 15) = "Type"
            .Item(.Row, 16) = "SalesMan" : .Item(.Row, 17) = "SizeCode"
            .Item(.Row, 18) = "MCfix" : .Item(.Row, 19) = "MCgm" : .Item(.Row, 20) = "MCpcs" : .Item(.Row, 21) = "MCper"
            .Item(.Row, 22) = "HMfix" : .Item(.Row, 23) = "HMgm" : .Item(.Row, 24) = "HMpcs" : .Item(.Row, 25) = "HMper"
            .Item(.Row, 26) = "Wasfix" : .Item(.Row, 27) = "Wasgm" : .Item(.Row, 28) = "Waspcs" : .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt" : .Item(.Row, 31) = "DiamondWt" : .Item(.Row, 32) = "StoneAmt" : .Item(.Row, 33) = "DiamondAmt"
            .Item(.Row, 34) = "Rate" : .Item(.Row, 35) = "Category" : .Item(.Row, 36) = "Amount" : .Item(.Row, 37) = "TaxPer"
            .Item(.Row, 38) = "Tax" : .Item(.Row, 39) = "Total" : .Item(.Row, 40) = "GRate" : .Item(.Row, 41) = "SRate"
            .Item(.Row, 42) = "Metal" : .Item(.Row, 43) = "StnTax" : .Item(.Row, 44) = "DiaTax" : .Item(.Row, 45) = "BillType"
            .Item(.Row, 46) = "RecIss" : .Item(.Row, 47) = "Purity"
            .Item(.Row, 48) = "PureWeight"
            .Item(.Row, 49) = "DiaWt" : .Item(.Row, 50) = "DiaWtCT" : .Item(.Row, 51) = "DiaWtGM"
            .Item(.Row, 52) = "StnWt" : .Item(.Row, 53) = "StnWtCT" : .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings"
            .Item(.Row, 56) = "SalesCode" : .Item(.Row, 57) = "SalesTaxCode" : .Item(.Row, 58) = "DealerTagID" : .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs" : .Item(.Row, 61) = "TagGrsWt" : .Item(.Row, 62) = "TagNetWt" : .Item(.Row, 63) = "TagRateId"
            .Item(.Row, 64) = "TagDiaWt" : .Item(.Row, 65) = "TagDiaAmt" : .Item(.Row, 66) = "TagStWt" : .Item(.Row, 67) = "TagStAmt"
            .Item(.Row, 68) = "TagDiaPcs" : .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs" : .Item(.Row, 71) = "StPcs" : .Item(.Row, 72) = "Maker" : .Item(.Row, 73) = "Tag_No"
            .Item(.Row, 74) = "Certificate" : .Item(.Row, 75) = "PC" : .Item(.Row, 76) = "IntLineset"
            ' The loop hides all 77 storage columns, 0 through 76. The visible part of the grid
            ' therefore starts at column 77, the serial number column, which is 30 wide.
            For Sno = 0 To 76 : .Cols(Sno).Visible = False : Next Sno : .Item(.Row, 77) = "Sno" : .Cols(77).Width = 30
            .Item(.Row, 78) = "TagNo" : .Cols(78).Width = 80 : .Item(.Row, 79) = "P" : .Cols(79).Width = 15
            ' Product cells in column 80 are edited through the CboSASubName combo. The same combo
            ' instance is attached to column 80 of MsfSR below, so both grids share one editor
            ' control.
            .Item(.Row, 80) = "Product" : .Cols(80).Editor = CboSASubName : .Cols(80).Width = 60
            .Item(.Row, 81) = "Qty" : .Cols(81).Width = 50 : .Item(.Row, 82) = "Gross Wt" : .Cols(82).Width = 75
            .Item(.Row, 83) = "Stone Wt" : .Cols(83).Width = 60 : .Item(.Row, 84) = "Net Wt" : .Cols(84).Width = 75
            .Item(.Row, 85) = "Rem Wt" : .Cols(85).Width = 60 : .Item(.Row, 86) = "Stone Amt" : .Cols(86).Width = 75
            .Item(.Row, 87) = "HM" : .Cols(87).Width = 45 : .Item(.Row, 88) = "Method" : .Cols(88).Width = 95
            .Item(.Row, 89) = "Rate" : .Cols(89).Width = 60 : .Item(.Row, 90) = "Amount" : .Cols(90).Width = 90
            .Item(.Row, 91) = "Disc" : .Cols(91).Width = 50 : .Item(.Row, 92) = "Sales Amt" : .Cols(92).Width = 90
            .Item(.Row, 93) = "Tax" : .Cols(93).Width = 60 : .Item(.Row, 94) = "Total" : .Cols(94).Width = 90
            ' StaffCode (95) and Remarks (96) are hidden as soon as they are created. Staff (97)
            ' is the last visible column.
            .Item(.Row, 95) = "StaffCode" : .Cols(95).Visible = False : .Item(.Row, 96) = "Remarks" : .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff" : .Cols(97).Width = 50 : .Item(.Row, 98) = "Discount" : .Cols(98).Visible = False
            .Item(.Row, 99) = "AmtBeforeDiscount" : .Cols(99).Visible = False
            .Item(.Row, 100) = "TaxBeforeDiscount" : .Cols(100).Visible = False
            .Item(.Row, 101) = "TotalBeforeDiscount" : .Cols(101).Visible = False
            .Item(.Row, 102) = "DiscFlag" : .Cols(102).Visible = False
            ' Index 124 gets the caption WholeSale3. Columns 104 to 123 are left without header
            ' text, but they still exist because Cols.Count is 125.
            .Item(.Row, 103) = "DiscVal" : .Cols(103).Visible = False : .Item(.Row, 124) = "WholeSale3"

            ' This loop hides every column from 98 to 124, including the uncaptioned 104 to 123
            ' and WholeSale3. The visible range of MsfSA is therefore exactly 77 to 94, plus 97.
            For Sno = 98 To 124 : .Cols(Sno).Visible = False : Next
            ' The cursor is placed on the header row at the TagNo column and the grid takes focus.
            ' Later Focus calls on MsfPU and MsfSR move focus away again.
            .Row = .Rows.Count - 1 : .Col = 78 : .Focus()
        End With
        With MsfPU
            ' MsfPU is rebuilt the same way as MsfSA: Clear, then one header row. It has only 27
            ' columns (0 to 26) and no hidden storage block in front.
            .Clear() : .Cols.Count = 27 : .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno" : .Cols(0).Width = 30
            ' The stock-type combo is refilled from StockType before it is attached as the editor
            ' of column 1. The query keeps rows whose Active flag is not N (a null counts as not
            ' N) and whose Purchase flag is Y, ordered by StockType. The value returned by
            ' FillComboBoxNormal is assigned back to CboStockType.
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
            ' Columns 1 to 3 are edited through combos: stock type, cash or exchange, and method.
            ' The header text StockYype is kept exactly as written.
            .Item(.Row, 1) = "StockYype" : .Cols(1).Width = 190 : .Cols(1).Editor = CboStockType
            .Item(.Row, 2) = "Cash/Exchange" : .Cols(2).Width = 80 : .Cols(2).Editor = CboCashExchange
            .Item(.Row, 3) = "Method" : .Cols(3).Width = 80 : .Cols(3).Editor = CboMethod
            ' Product (4) is hidden in this grid. The product is not shown as a visible column
            ' here, unlike in MsfSA.
            .Item(.Row, 4) = "Product" : .Cols(4).Visible = False
            .Item(.Row, 5) = "Qty" : .Cols(5).Width = 50
            .Item(.Row, 6) = "Gross Wt" : .Cols(6).Width = 75
            .Item(.Row, 7) = "Wastage" : .Cols(7).Width = 60
            .Item(.Row, 8) = "Purity" : .Cols(8).Width = 50
            .Item(.Row, 9) = "Touch" : .Cols(9).Width = 50
            .Item(.Row, 10) = "Copper" : .Cols(10).Width = 50
            .Item(.Row, 11) = "NetWt" : .Cols(11).Width = 75
            .Item(.Row, 12) = "StoneAmt" : .Cols(12).Width = 70
            .Item(.Row, 13) = "Rate" : .Cols(13).Width = 60
            .Item(.Row, 14) = "Amount" : .Cols(14).Width = 90
            .Item(.Row, 15) = "Tax" : .Cols(15).Width = 60
            .Item(.Row, 16) = "Total" : .Cols(16).Width = 90
            .Item(.Row, 17) = "Staff" : .Cols(17).Width = 50
            ' Columns 18 to 23 are hidden carriers for metal, category, tax percent and the sales,
            ' tax and stock-type codes of each purchase row.
            .Item(.Row, 18) = "Metal" : .Cols(18).Visible = False
            .Item(.Row, 19) = "CategoryCode" : .Cols(19).Visible = False
            .Item(.Row, 20) = "TaxPer" : .Cols(20).Visible = False
            .Item(.Row, 21) = "SalesCode" : .Cols(21).Visible = False
            .Item(.Row, 22) = "STaxCode" : .Cols(22).Visible = False
            .Item(.Row, 23) = "StockTypeCode" : .Cols(23).Visible = False
            ' Remarks (24) uses its own combo as editor. EstNo (25) and StoneWt (26) are left
            ' visible, and column 26 gets a width.
            .Item(.Row, 24) = "Remarks" : .Cols(24).Editor = CboPRemarks
            .Item(.Row, 25) = "EstNo"
            .Item(.Row, 26) = "StoneWt" : .Cols(26).Width = 60
            ' The cash or exchange combo defaults to its second item, Items(1). The combo must
            ' already hold at least two items, or this line throws an out-of-range error.
            CboCashExchange.Text = CboCashExchange.Items(1)
            ' Focus moves to MsfPU at the stock-type column of the header row.
            .Row = .Rows.Count - 1 : .Col = 1 : .Focus()
        End With
        With MsfSR
            ' MsfSR repeats the MsfSA layout column for column, 125 columns with the same hidden 0
            ' to 76 block. The differences: column 0 is captioned Rno, Method (88) is 75 wide
            ' instead of 95, and column 104 carries TCusCode.
            .Clear() : .Cols.Count = 125 : .Rows.Count = 1 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno" : .Item(.Row, 1) = "TagNo" : .Item(.Row, 2) = "Home" : .Item(.Row, 3) = "Grsweight"
            .Item(.Row, 4) = "Lesswt" : .Item(.Row, 5) = "Netweight" : .Item(.Row, 6) = "Pieces" : .Item(.Row, 7) = "Wastage"
            .Item(.Row, 8) = "MC" : .Item(.Row, 9) = "HM" : .Item(.Row, 10) = "Procode" : .Item(.Row, 11) = "Subcode"
            .Item(.Row, 12) = "Counter" : .Item(.Row, 13) = "StLine" : .Item(.Row, 14) = "Rateid" : .Item(.Row, 15) = "Type"
            .Item(.Row, 16) = "SalesMan" : .Item(.Row, 17) = "SizeCode"
            .Item(.Row, 18) = "MCfix" : .Item(.Row, 19) = "MCgm" : .Item(.Row, 20) = "MCpcs" : .Item(.Row, 21) = "MCper"
            .Item(.Row, 22) = "HMfix" : .Item(.Row, 23) = "HMgm" : .Item(.Row, 24) = "HMpcs" : .Item(.Row, 25) = "HMper"
            .Item(.Row, 26) = "Wasfix" : .Item(.Row, 27) = "Wasgm" : .Item(.Row, 28) = "Waspcs" : .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt" : .Item(.Row, 31) = "DiamondWt" : .Item(.Row, 32) = "StoneAmt" : .Item(.Row, 33) = "DiamondAmt"
            .Item(.Row, 34) = "Rate" : .Item(.Row, 35) = "Category" : .Item(.Row, 36) = "Amount" : .Item(.Row, 37) = "TaxPer"
            .Item(.Row, 38) = "Tax" : .Item(.Row, 39) = "Total" : .Item(.Row, 40) = "GRate" : .Item(.Row, 41) = "SRate"
            .Item(.Row, 42) = "Metal" : .Item(.Row, 43) = "StnTax" : .Item(.Row, 44) = "DiaTax" : .Item(.Row, 45) = "BillType"
            .Item(.Row, 46) = "RecIss" : .Item(.Row, 47) = "Purity"
            .Item(.Row, 48) = "PureWeight"
            .Item(.Row, 49) = "DiaWt" : .Item(.Row, 50) = "DiaWtCT" : .Item(.Row, 51) = "DiaWtGM"
            .Item(.Row, 52) = "StnWt" : .Item(.Row, 53) = "StnWtCT" : .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings"
            .Item(.Row, 56) = "SalesCode" : .Item(.Row, 57) = "SalesTaxCode" : .Item(.Row, 58) = "DealerTagID" : .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs" : .Item(.Row, 61) = "TagGrsWt" : .Item(.Row, 62) = "TagNetWt" : .Item(.Row, 63) = "TagRateId"
            .Item(.Row, 64) = "TagDiaWt" : .Item(.Row, 65) = "TagDiaAmt" : .Item(.Row, 66) = "TagStWt" : .Item(.Row, 67) = "TagStAmt"
            .Item(.Row, 68) = "TagDiaPcs" : .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs" : .Item(.Row, 71) = "StPcs" : .Item(.Row, 72) = "Maker" : .Item(.Row, 73) = "Tag_No"
            .Item(.Row, 74) = "Certificate" : .Item(.Row, 75) = "PC" : .Item(.Row, 76) = "IntLineset"
            ' The same 0 to 76 hiding loop as in MsfSA, so both grids expose identical visible
            ' columns and can be read with the same indexes.
            For Sno = 0 To 76 : .Cols(Sno).Visible = False : Next Sno : .Item(.Row, 77) = "Sno" : .Cols(77).Width = 30
            .Item(.Row, 78) = "TagNo" : .Cols(78).Width = 80 : .Item(.Row, 79) = "P" : .Cols(79).Width = 15
            .Item(.Row, 80) = "Product" : .Cols(80).Editor = CboSASubName : .Cols(80).Width = 60
            .Item(.Row, 81) = "Qty" : .Cols(81).Width = 50 : .Item(.Row, 82) = "Gross Wt" : .Cols(82).Width = 75
            .Item(.Row, 83) = "Stone Wt" : .Cols(83).Width = 60 : .Item(.Row, 84) = "Net Wt" : .Cols(84).Width = 75
            .Item(.Row, 85) = "Rem Wt" : .Cols(85).Width = 60 : .Item(.Row, 86) = "Stone Amt" : .Cols(86).Width = 75
            .Item(.Row, 87) = "HM" : .Cols(87).Width = 45 : .Item(.Row, 88) = "Method" : .Cols(88).Width = 75
            .Item(.Row, 89) = "Rate" : .Cols(89).Width = 60 : .Item(.Row, 90) = "Amount" : .Cols(90).Width = 90
            .Item(.Row, 91) = "Disc" : .Cols(91).Width = 50 : .Item(.Row, 92) = "Sales Amt" : .Cols(92).Width = 90
            .Item(.Row, 93) = "Tax" : .Cols(93).Width = 60 : .Item(.Row, 94) = "Total" : .Cols(94).Width = 90
            .Item(.Row, 95) = "StaffCode" : .Cols(95).Visible = False : .Item(.Row, 96) = "Remarks" : .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff" : .Cols(97).Width = 50 : .Item(.Row, 98) = "Discount" : .Cols(98).Visible = False
            .Item(.Row, 99) = "AmtBeforeDiscount" : .Cols(99).Visible = False
            .Item(.Row, 100) = "TaxBeforeDiscount" : .Cols(100).Visible = False
            .Item(.Row, 101) = "TotalBeforeDiscount" : .Cols(101).Visible = False
            .Item(.Row, 102) = "DiscFlag" : .Cols(102).Visible = False
            .Item(.Row, 103) = "DiscVal" : .Cols(103).Visible = False
            ' TCusCode at 104 is hidden here and hidden again by the 98 to 124 loop on the next
            ' line.
            .Item(.Row, 104) = "TCusCode" : .Cols(104).Visible = False : .Item(.Row, 124) = "WholeSale3"
            For Sno = 98 To 124 : .Cols(Sno).Visible = False : Next
            ' Of the three grid Focus calls in this method, this one runs last, so MsfSR holds
            ' focus when the grid setup finishes.
            .Row = .Rows.Count - 1 : .Col = 78 : .Focus()
        End With
        ' This first LstStone layout keeps Procode and Subcode at indexes 3 and 4 with zero width.
        ' ListView.Clear removes items and columns, so the second LstStone block further down
        ' wipes this layout. The columns that remain when the method ends are the ones built
        ' there.
        With LstStone
            .Clear() : .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left) : .Columns.Add("Procode", 0, HorizontalAlignment.Right) : .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right) : .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneCalc", 75, HorizontalAlignment.Left) : .Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 40, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("BillType", 75, HorizontalAlignment.Right) : .Columns.Add("RecIss", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right)
            .Columns.Add("Settings", 75, HorizontalAlignment.Right) : .Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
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
        ' The bill number starts at 0, so an empty Category table or a null maximum still produces
        ' 1 after the increment.
        TxtRecIssNo.Text = 0
        Dim strsql As String
        ' The next number is taken from the highest SaleBillNo in Category under a nolock read.
        ' For example, a maximum of 457 gives 458 on the form.
        strsql = "Select max(SaleBillNo) EstNo from Category with (nolock)"
        Dim RsTemp1 As SqlDataReader
        RsTemp1 = SKDATA(strsql, MainCon)
        ' Read returns False when the query yields no row. A null maximum is skipped by the DBNull
        ' check. In both cases the text stays 0.
        If RsTemp1.Read Then
            If RsTemp1.Item("EstNo") IsNot DBNull.Value Then
                TxtRecIssNo.Text = Val(RsTemp1.Item("EstNo"))
            End If
        End If
        ' The reader is closed only when it is still open, so it does not stay open during the
        ' rate lookups that follow.
        If RsTemp1.IsClosed = False Then : RsTemp1.Close() : End If
        ' Val turns the stored text back into a number before adding one. Any non-numeric text
        ' counts as 0.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' The gold rate comes from bullionJewel, called with the bill date formatted as
        ' dd/MMM/yyyy, the rate code stored under the SAVINGGOLDRATECODE parameter, and the SRate
        ' field. Val plus Format with "0.00" means a missing or non-numeric result shows as 0.00.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' ServerGRate, ServerSRate and ServerPRate keep the rates as loaded at reset time, rounded
        ' to two decimals. Platinum has no text box; its rate is stored only in ServerPRate.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' calc1 is called once the item grids are empty and the rates are loaded.
        Call calc1()
        ' The user name and code are copied from the main form's labels.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' When no user name is present, a message is shown and the method returns at once.
        ' Everything below is then skipped: customer code, advances, chit, card, bank and sales
        ' lists, final frame, bullion rates. Those keep their previous state.
        If Trim(lblUserName.Text) = "" Then : MsgBox("Kindly Valid Login") : Exit Sub : End If
        ' cuscode goes back to 0 and the pending order number and due date are emptied, so a new
        ' bill carries no link to an earlier customer or order.
        cuscode = 0 : OrderNo = "" : StrDueDate = ""
        TxtAdvance.Text = ""
        ' MsfAdvance is cut down to its single header row.
        MsfAdvance.Clear() : MsfAdvance.Rows.Count = 1
        With MsfChit
            .Clear()
            ' MsfChit is given a fixed size of 987 by 199 each time the form is cleared.
            .Width = 987
            .Height = 199
            ' MsfChit has 14 columns. Of these, MC% (4), MCGM (9), WasGM (10), WasPer (11) and
            ' Rate (12) are hidden, so the visible ones are Sno, SavNo, Weight, Was%, Wastage, MC,
            ' WasVal, MCVal and AdjtWt.
            .Rows.Count = 1 : .Cols.Count = 14 : .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno" : .Item(.Row, 1) = "SavNo" : .Item(.Row, 2) = "Weight" : .Item(.Row, 3) = "Was%"
            .Item(.Row, 4) = "MC%" : .Cols(4).Visible = False : .Item(.Row, 5) = "Wastage" : .Item(.Row, 6) = "MC" : .Item(.Row, 7) = "WasVal" : .Item(.Row, 8) = "MCVal" : .Item(.Row, 9) = "MCGM"
            .Cols(9).Visible = False
            .Item(.Row, 10) = "WasGM"
            .Cols(10).Visible = False : .Item(.Row, 11) = "WasPer" : .Cols(11).Visible = False : .Item(.Row, 12) = "Rate" : .Cols(12).Visible = False
            .Item(.Row, 13) = "AdjtWt"
        End With
        TxtChitDiscount.Text = ""
        TxtBalance.Text = "" : TxtBankCharges.Text = "" : TxtBankTotAmt.Text = "" : TxtBankTotNos.Text = ""
        TxtCash.Text = "" : TxtCheque.Text = "" : TxtVoucherNo.Text = "" : TxtChitCard.Text = ""
        TxtChitTotAmt.Text = "" : TxtChitTotNos.Text = "" : TxtChqAmt.Text = "" : TxtChqNo.Text = ""
        TxtCreditBalance.Text = "" : TxtCreditCard.Text = "" : TxtCreditCardAmt.Text = "" : TxtCreditCardCharges.Text = ""
        TxtCreditCardNo.Text = "" : TxtCardDet.Text = "" : TxtCreditCardTotAmt.Text = ""
        TxtCreditCardTotNos.Text = "" : TxtCusCode.Text = ""
        TxtDiscount.Text = "" : TxtDisc.Text = "" : TxtName.Text = ""
        ' Both date boxes are set to the underscore pattern "__-__-____" rather than an empty
        ' string.
        CboSalutation.Text = "" : DtpChildDob.Text = "__-__-____" : DtpWeddingDate.Text = "__-__-____"
        cusflx.Clear() : cusflx.Visible = False : LstChit.Clear() : LstCollection.Clear()
        With LstCreditCard
            ' Clear drops the previous columns before they are added again, so repeated calls
            ' never stack duplicate headers. LstCreditCard and LstBank end up with the same 13
            ' columns in the same order, with CardCode at index 11 kept at zero width.
            .Clear() : .Columns.Add("No", 35, HorizontalAlignment.Right) : .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right) : .Columns.Add("F", 20, HorizontalAlignment.Left) : .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left) : .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right) : .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right) : .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("CardCode", 0, HorizontalAlignment.Right) : .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        With LstBank
            ' LstBank mirrors the credit card layout position for position. Only the captions
            ' differ: Nos, BankName, Chq_No and Chq_Date.
            .Clear() : .Columns.Add("Nos", 35, HorizontalAlignment.Right) : .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right) : .Columns.Add("F", 20, HorizontalAlignment.Left) : .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left) : .Columns.Add("comm%", 75, HorizontalAlignment.Right)
            .Columns.Add("comm", 75, HorizontalAlignment.Right) : .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right) : .Columns.Add("CardCode", 0, HorizontalAlignment.Right)
            .Columns.Add("CardName", 100, HorizontalAlignment.Right)
        End With
        With LstChit
            ' LstChit gets 12 columns. Index 9 has an empty caption, and DiffAmt sits last at
            ' index 11.
            .Clear() : .Columns.Add("Nos", 35, HorizontalAlignment.Right) : .Columns.Add("SavNo", 110, HorizontalAlignment.Left)
            .Columns.Add("TotAmt", 90, HorizontalAlignment.Right) : .Columns.Add("F", 20, HorizontalAlignment.Left) : .Columns.Add("Bonus", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 80, HorizontalAlignment.Left) : .Columns.Add("Scheme", 75, HorizontalAlignment.Right)
            .Columns.Add("SchemeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right) : .Columns.Add("", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right)
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right)
        End With
        TxtAddress1.Text = "" : TxtAddress2.Text = "" : TxtAddress3.Text = "" : TxtPincode.Text = "" : TxtPhone.Text = "" : TxtCellNo.Text = ""
        TxtPanNo.Text = "" : CboOccupation.Text = ""
        TxtCo.Text = "" : TxtDoorNo.Text = "" : TxtOtherAmt.Text = "" : TxtRoundOff.Text = ""
        TxtToBeBalance.Text = "" : TxtSlipNo.Text = ""
        ' OrdAdvance is zeroed together with the other payment totals.
        OrdAdvance = 0
        ' Besides the columns, LstCustomerThings gets a fixed position (54, 221) and size (918 by
        ' 240). ProCode and SubProCode are zero width.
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
        ' The final settlement frame is hidden, and entry mode is reset to 1 a second time.
        FrameFinal.Visible = False
        EntMode = 1
        ' The bullion fields use bullion rather than bullionJewel, called with the bill date, 100,
        ' and the metal letter G or S. The result is shown to two decimals.
        TxtGoldBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "G")), "0.00")
        TxtSilverBullion.Text = Format(Val(bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "S")), "0.00")
        ' The gold and silver jewel rates are loaded again with the same date and parameter codes
        ' as above. This time ServerGRate and ServerSRate are not updated.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' LstSales mirrors most of the hidden MsfSA columns as list subitems, running from Rno to
        ' DiscVal.
        With LstSales
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right) : .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right) : .Columns.Add("LessWt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right) : .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left) : .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right) : .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right) : .Columns.Add("MCgm", 75, HorizontalAlignment.Right) : .Columns.Add("MCpcs", 75, HorizontalAlignment.Right) : .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right) : .Columns.Add("HMgm", 75, HorizontalAlignment.Right) : .Columns.Add("HMpcs", 75, HorizontalAlignment.Right) : .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right) : .Columns.Add("Waspcs", 75, HorizontalAlignment.Right) : .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right) : .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right) : .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right) : .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right) : .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right) : .Columns.Add("SubCode", 75, HorizontalAlignment.Right) : .Columns.Add("StnTax", 75, HorizontalAlignment.Right) : .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left) : .Columns.Add("BillType", 75, HorizontalAlignment.Left) : .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right) : .Columns.Add("StnWt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right) : .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right) : .Columns.Add("Purity", 75, HorizontalAlignment.Right) : .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right) : .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Dea_TagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right) : .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right) : .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right) : .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right) : .Columns.Add("Tag_No", 75, HorizontalAlignment.Left) : .Columns.Add("Certificate", 75, HorizontalAlignment.Left) : .Columns.Add("PC", 75, HorizontalAlignment.Left)
            ' Six unnamed zero-width columns sit between PC and DISC. They push DISC, SALAMT,
            ' SALTAX, TOTAL, DiscFlag and DiscVal to fixed later indexes without showing anything.
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("DISC", 75, HorizontalAlignment.Left) : .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left) : .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)


            .Columns.Add("DiscFlag", 75, HorizontalAlignment.Left) : .Columns.Add("DiscVal", 75, HorizontalAlignment.Left)
        End With
        ' This is the LstStone layout that stays in place. Stone product and sub names are at
        ' indexes 3 and 4, and ProCode and SubCode are appended last at zero width, replacing the
        ' earlier layout.
        With LstStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left) : .Columns.Add("StProName", 275, HorizontalAlignment.Left) : .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right) : .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Calc", 75, HorizontalAlignment.Left) : .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right) : .Columns.Add("SubCode", 0, HorizontalAlignment.Right)
        End With

        ' LstPurchase copies the LstSales column order index for index, so a row can be read with
        ' the same positions in either list. The only difference is the caption DeaTagID in place
        ' of Dea_TagID.
        With LstPurchase
            .Clear() : .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right) : .Columns.Add("TagNo", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right) : .Columns.Add("Lesswt", 75, HorizontalAlignment.Right)
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right) : .Columns.Add("Wastage", 75, HorizontalAlignment.Right)
            .Columns.Add("MC", 75, HorizontalAlignment.Right)
            .Columns.Add("HM", 75, HorizontalAlignment.Right)
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)
            .Columns.Add("SubName", 275, HorizontalAlignment.Left) : .Columns.Add("Counter", 75, HorizontalAlignment.Right)
            .Columns.Add("StLine", 75, HorizontalAlignment.Right) : .Columns.Add("Rateid", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right) : .Columns.Add("MCgm", 75, HorizontalAlignment.Right) : .Columns.Add("MCpcs", 75, HorizontalAlignment.Right) : .Columns.Add("MCper", 75, HorizontalAlignment.Right)
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right) : .Columns.Add("HMgm", 75, HorizontalAlignment.Right) : .Columns.Add("HMpcs", 75, HorizontalAlignment.Right) : .Columns.Add("HMper", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right) : .Columns.Add("Waspcs", 75, HorizontalAlignment.Right) : .Columns.Add("Wasper", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right) : .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right) : .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right) : .Columns.Add("Category", 75, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right) : .Columns.Add("CusCode", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right) : .Columns.Add("SubCode", 75, HorizontalAlignment.Right) : .Columns.Add("StnTax", 75, HorizontalAlignment.Right) : .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)
            .Columns.Add("TagID", 75, HorizontalAlignment.Left) : .Columns.Add("BillType", 75, HorizontalAlignment.Left) : .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right) : .Columns.Add("StnWt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right) : .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right) : .Columns.Add("Purity", 75, HorizontalAlignment.Right) : .Columns.Add("PureWt", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right) : .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("DeaTagID", 85, HorizontalAlignment.Left)
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right) : .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right) : .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right) : .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right) : .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right) : .Columns.Add("Tag_No", 75, HorizontalAlignment.Left) : .Columns.Add("Certificate", 75, HorizontalAlignment.Left) : .Columns.Add("PC", 75, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("", 0, HorizontalAlignment.Left)
            .Columns.Add("DISC", 75, HorizontalAlignment.Left) : .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left) : .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)
            .Columns.Add("DiscFlag", 75, HorizontalAlignment.Left) : .Columns.Add("DiscVal", 75, HorizontalAlignment.Left)
        End With
        ' LstPurStone repeats the final LstStone layout exactly, so stone rows for purchases and
        ' sales share the same column positions.
        With LstPurStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left) : .Columns.Add("StProName", 275, HorizontalAlignment.Left) : .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right) : .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)
            .Columns.Add("St_Calc", 75, HorizontalAlignment.Left) : .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right)
            .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right) : .Columns.Add("SubCode", 0, HorizontalAlignment.Right)
        End With
    End Sub

End Class
