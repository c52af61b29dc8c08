' Resets the estimate form to a blank new-entry state and rebuilds the layout of every grid and
' list it uses. It first clears customer fields, then rebuilds the columns of the MsfSA, MsfPU and
' MsfSR grids and of several list views. It then takes the next number from the database and loads
' the gold, silver and platinum rates for the bill date into the text boxes and the shared conset
' rates before calling calc1. A login check follows; when no user name is present the method stops
' there, so every reset placed after that check is skipped.
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub Cls()
        ' Entry mode 1 is set at the start and again near the end, so the form is in that mode
        ' whichever way the method exits.
        EntMode = 1
        Me.TxtCrOpeBalance.Text = ""
        Me.LblSavExist.Text = ""
        Me.TxtLastVisitDate.Text = ""
        ' IntLineSet restarts at zero for the new estimate. The sales and return grids keep a
        ' hidden "IntLineset" column (index 76) for per-row values.
        IntLineSet = 0
        ' LstAddress only has its rows removed here, so its column layout stays as it was.
        Me.TxtCusID.Text = "" : Me.TxtCell.Text = "" : Me.TxtNames.Text = "" : Me.LstAddress.Items.Clear()
        Me.TxtName.Text = "" : Me.TxtCusCode.Text = "" : Me.TxtAddress1.Text = "" : Me.TxtAddress2.Text = "" : Me.TxtAddress3.Text = "" : Me.TxtPanNo.Text = "" : Me.TxtPanNo1.Text = ""
        ' The customer search grid cusflx is hidden now and emptied further down. The transaction
        ' type defaults to "SALES" on every reset.
        Me.TxtCellNo.Text = "" : Me.TxtPhone.Text = "" : Me.TxtPincode.Text = "" : Me.TxtCo.Text = "" : Me.TxtDoorNo.Text = "" : cusflx.Visible = False : Me.TxtStaffName.Text = "" : CboTransactionType.Text = "SALES"
        ' On a list view, Clear drops both the rows and the column headers. That is why LstChit
        ' gets its columns added again further down.
        Me.LstChit.Clear()

        ' This reader is opened only once, for the bill-number lookup further down, and is closed
        ' right after that lookup.
        Dim GSTR As SqlClient.SqlDataReader
        ' MsfSA is rebuilt with a single header row, so any sales lines it held are discarded.
        ' Column labels are set by fixed index, and moving a label changes the position of every
        ' value stored under it.
        With MsfSA
            .Clear()
            ' 125 columns give indexes 0 to 124. Indexes 0 to 76 hold hidden per-line data and 77
            ' to 103 are the on-screen columns. Index 124 is labelled "WholeSale3"; indexes 104 to
            ' 123 get no label in this method.
            .Cols.Count = 125
            ' With one row, row 0 is both the last row and the header row, and every label below
            ' is written into it.
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' Indexes 0 to 76 are a hidden data block. The loop further down hides these columns
            ' regardless of their labels.
            .Item(.Row, 0) = "Rno" : .Item(.Row, 1) = "TagNo" : .Item(.Row, 2) = "Home" : .Item(.Row, 3) = "Grsweight" : .Item(.Row, 4) = "Lesswt"
            .Item(.Row, 5) = "Netweight" : .Item(.Row, 6) = "Pieces" : .Item(.Row, 7) = "Wastage" : .Item(.Row, 8) = "MC" : .Item(.Row, 9) = "HM"
            .Item(.Row, 10) = "Procode" : .Item(.Row, 11) = "Subcode" : .Item(.Row, 12) = "Counter" : .Item(.Row, 13) = "StLine" : .Item(.Row, 14) = "Rateid"
            .Item(.Row, 15) = "Type" : .Item(.Row, 16) = "SalesMan" : .Item(.Row, 17) = "SizeCode" : .Item(.Row, 18) = "MCfix" : .Item(.Row, 19) = "MCgm"
            .Item(.Row, 20) = "MCpcs" : .Item(.Row, 21) = "MCper" : .Item(.Row, 22) = "HMfix" : .Item(.Row, 23) = "HMgm" : .Item(.Row, 24) = "HMpcs"
            .Item(.Row, 25) = "HMper" : .Item(.Row, 26) = "Wasfix" : .Item(.Row, 27) = "Wasgm" : .Item(.Row, 28) = "Waspcs" : .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt" : .Item(.Row, 31) = "DiamondWt" : .Item(.Row, 32) = "StoneAmt" : .Item(.Row, 33) = "DiamondAmt" : .Item(.Row, 34) = "Rate"
            .Item(.Row, 35) = "Category" : .Item(.Row, 36) = "Amount" : .Item(.Row, 37) = "TaxPer" : .Item(.Row, 38) = "Tax" : .Item(.Row, 39) = "Total"
            .Item(.Row, 40) = "GRate" : .Item(.Row, 41) = "SRate" : .Item(.Row, 42) = "Metal" : .Item(.Row, 43) = "StnTax" : .Item(.Row, 44) = "DiaTax"
            .Item(.Row, 45) = "BillType" : .Item(.Row, 46) = "RecIss" : .Item(.Row, 47) = "Purity" : .Item(.Row, 48) = "PureWeight" : .Item(.Row, 49) = "DiaWt"
            .Item(.Row, 50) = "DiaWtCT" : .Item(.Row, 51) = "DiaWtGM" : .Item(.Row, 52) = "StnWt" : .Item(.Row, 53) = "StnWtCT" : .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings" : .Item(.Row, 56) = "SalesCode" : .Item(.Row, 57) = "SalesTaxCode" : .Item(.Row, 58) = "DealerTagID" : .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs" : .Item(.Row, 61) = "TagGrsWt" : .Item(.Row, 62) = "TagNetWt" : .Item(.Row, 63) = "TagRateId" : .Item(.Row, 64) = "TagDiaWt"
            .Item(.Row, 65) = "TagDiaAmt" : .Item(.Row, 66) = "TagStWt" : .Item(.Row, 67) = "TagStAmt" : .Item(.Row, 68) = "TagDiaPcs" : .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs" : .Item(.Row, 71) = "StPcs" : .Item(.Row, 72) = "Maker" : .Item(.Row, 73) = "Tag_No" : .Item(.Row, 74) = "Certificate" : .Item(.Row, 75) = "PC"
            .Item(.Row, 76) = "IntLineset"
            Dim i As Integer = 0
            ' Hides every column from 0 to 76 in one pass. A column moved into or out of this
            ' range changes whether users can see it.
            For i = 0 To 76 : .Cols(i).Visible = False : Next
            ' The visible part starts at 77. The widths below are in the grid's own units, and the
            ' serial number column is kept narrow at 30.
            .Item(.Row, 77) = "Sno" : .Cols(77).Width = 30
            .Item(.Row, 78) = "TagNo" : .Cols(78).Width = 80
            .Item(.Row, 79) = "P" : .Cols(79).Width = 15
            ' Editing a cell in the Product column opens the CboSASubName combo box as its in-cell
            ' editor instead of free text.
            .Item(.Row, 80) = "Product" : .Cols(80).Editor = CboSASubName : .Cols(80).Width = 60
            .Item(.Row, 81) = "Qty" : .Cols(81).Width = 50
            .Item(.Row, 82) = "Gross Wt" : .Cols(82).Width = 75
            .Item(.Row, 83) = "Stone Wt" : .Cols(83).Width = 60
            .Item(.Row, 84) = "Net Wt" : .Cols(84).Width = 75
            .Item(.Row, 85) = "Rem Wt" : .Cols(85).Width = 60

            .Item(.Row, 86) = "Stone Amt" : .Cols(86).Width = 75
            .Item(.Row, 87) = "HM" : .Cols(87).Width = 45
            .Item(.Row, 88) = "Method" : .Cols(88).Width = 75
            .Item(.Row, 89) = "Rate" : .Cols(89).Width = 60
            .Item(.Row, 90) = "Amount" : .Cols(90).Width = 90
            ' A width of 0 keeps "Disc" a real column that can hold values while leaving it
            ' effectively invisible. The columns below use Visible = False to the same end.
            .Item(.Row, 91) = "Disc" : .Cols(91).Width = 0
            .Item(.Row, 92) = "Sales Amt" : .Cols(92).Width = 90
            .Item(.Row, 93) = "Tax" : .Cols(93).Width = 60
            .Item(.Row, 94) = "Total" : .Cols(94).Width = 90
            ' The staff code is stored hidden at 95, while the readable "Staff" column sits at 97
            ' with width 50.
            .Item(.Row, 95) = "StaffCode" : .Cols(95).Visible = False
            .Item(.Row, 96) = "Remarks" : .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff" : .Cols(97).Width = 50
            .Item(.Row, 98) = "DiscFlag" : .Cols(98).Visible = False
            .Item(.Row, 99) = "DiscVal" : .Cols(99).Visible = False
            ' Indexes 100 to 103 hold before-discount tax, total, amount and the discount itself,
            ' all hidden. MsfSR uses index 100 for CusCode instead.
            .Item(.Row, 100) = "TaxBeforeDiscount" : .Cols(100).Visible = False
            .Item(.Row, 101) = "TotalBeforeDiscount" : .Cols(101).Visible = False
            .Item(.Row, 102) = "AmtBeforeDiscount" : .Cols(102).Visible = False
            .Item(.Row, 103) = "Discount" : .Cols(103).Visible = False
            ' Index 124 is the last column that 125 columns allow. Labelling it does not make it
            ' visible or set its width.
            .Item(.Row, 124) = "WholeSale3"
            ' Rows.Count is 1, so Rows.Count - 1 is 0. The cursor lands on the header row at the
            ' TagNo column (78), which is the first data column a user sees after Sno.
            .Row = .Rows.Count - 1
            .Col = 78
            ' MsfPU and MsfSR call Focus after this grid, so the focus this method leaves depends
            ' on the last of these calls that takes effect.
            .Focus()

        End With
        ' MsfPU has its own 28-column layout, indexes 0 to 27, and every index gets a label. Here
        ' the hidden columns are scattered rather than grouped in a leading block.
        With MsfPU
            .Clear()
            .Cols.Count = 28
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno" : .Cols(0).Width = 30
            ' The stock-type combo box is refilled from the database before it is attached as the
            ' editor for column 1, so the list reflects current data on each reset. Rows whose
            ' Active is null count as active because of isnull(...,'') <> 'N', but Purchase must
            ' be exactly 'Y'.
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", conset.MainCon, "")
            ' The header text "StockYype" is only what the grid shows. The column is edited
            ' through CboStockType, which was just refilled.
            .Item(.Row, 1) = "StockYype" : .Cols(1).Width = 190 : .Cols(1).Editor = CboStockType
            ' CboCashExchange and CboMethod are attached as editors as they stand; this method
            ' does not fill their items.
            .Item(.Row, 2) = "Cash/Exchange" : .Cols(2).Width = 80 : .Cols(2).Editor = CboCashExchange
            .Item(.Row, 3) = "Method" : .Cols(3).Width = 80 : .Cols(3).Editor = CboMethod
            ' Product is hidden in the purchase grid, unlike the sales grid, where it is a visible
            ' column edited through CboSASubName.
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
            .Item(.Row, 18) = "Metal" : .Cols(18).Visible = False
            .Item(.Row, 19) = "CategoryCode" : .Cols(19).Visible = False
            .Item(.Row, 20) = "TaxPer" : .Cols(20).Visible = False
            .Item(.Row, 21) = "SalesCode" : .Cols(21).Visible = False
            .Item(.Row, 22) = "STaxCode" : .Cols(22).Visible = False
            .Item(.Row, 23) = "StockTypeCode" : .Cols(23).Visible = False
            ' Remarks is the only MsfPU column given an editor without a width or visibility
            ' setting, so it keeps the grid's default width.
            .Item(.Row, 24) = "Remarks" : .Cols(24).Editor = CboPRemarks
            .Item(.Row, 25) = "EstNo" : .Cols(25).Visible = False
            .Item(.Row, 26) = "StoneWt" : .Cols(26).Width = 60
            .Item(.Row, 27) = "StaffCode" : .Cols(27).Visible = False
            ' The purchase grid's cursor starts at column 1 (stock type) rather than column 0,
            ' which is the serial number.
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With
        ' MsfSR is laid out like MsfSA: 125 columns, hidden data in 0 to 76 and visible columns
        ' from 77 onward, with "WholeSale3" at 124. The only labelling difference is that index
        ' 100 is CusCode and 101 to 103 stay unlabelled.
        With MsfSR
            .Clear()
            .Cols.Count = 125
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno" : .Item(.Row, 1) = "TagNo" : .Item(.Row, 2) = "Home" : .Item(.Row, 3) = "Grsweight" : .Item(.Row, 4) = "Lesswt"
            .Item(.Row, 5) = "Netweight" : .Item(.Row, 6) = "Pieces" : .Item(.Row, 7) = "Wastage" : .Item(.Row, 8) = "MC" : .Item(.Row, 9) = "HM"
            .Item(.Row, 10) = "Procode" : .Item(.Row, 11) = "Subcode" : .Item(.Row, 12) = "Counter" : .Item(.Row, 13) = "StLine" : .Item(.Row, 14) = "Rateid"
            .Item(.Row, 15) = "Type" : .Item(.Row, 16) = "SalesMan" : .Item(.Row, 17) = "SizeCode" : .Item(.Row, 18) = "MCfix" : .Item(.Row, 19) = "MCgm"
            .Item(.Row, 20) = "MCpcs" : .Item(.Row, 21) = "MCper" : .Item(.Row, 22) = "HMfix" : .Item(.Row, 23) = "HMgm" : .Item(.Row, 24) = "HMpcs"
            .Item(.Row, 25) = "HMper" : .Item(.Row, 26) = "Wasfix" : .Item(.Row, 27) = "Wasgm" : .Item(.Row, 28) = "Waspcs" : .Item(.Row, 29) = "Wasper"
            .Item(.Row, 30) = "StoneWt" : .Item(.Row, 31) = "DiamondWt" : .Item(.Row, 32) = "StoneAmt" : .Item(.Row, 33) = "DiamondAmt" : .Item(.Row, 34) = "Rate"
            .Item(.Row, 35) = "Category" : .Item(.Row, 36) = "Amount" : .Item(.Row, 37) = "TaxPer" : .Item(.Row, 38) = "Tax" : .Item(.Row, 39) = "Total"
            .Item(.Row, 40) = "GRate" : .Item(.Row, 41) = "SRate" : .Item(.Row, 42) = "Metal" : .Item(.Row, 43) = "StnTax" : .Item(.Row, 44) = "DiaTax"
            .Item(.Row, 45) = "BillType" : .Item(.Row, 46) = "RecIss" : .Item(.Row, 47) = "Purity" : .Item(.Row, 48) = "PureWeight" : .Item(.Row, 49) = "DiaWt"
            .Item(.Row, 50) = "DiaWtCT" : .Item(.Row, 51) = "DiaWtGM" : .Item(.Row, 52) = "StnWt" : .Item(.Row, 53) = "StnWtCT" : .Item(.Row, 54) = "StnWtGM"
            .Item(.Row, 55) = "Settings" : .Item(.Row, 56) = "SalesCode" : .Item(.Row, 57) = "SalesTaxCode" : .Item(.Row, 58) = "DealerTagID" : .Item(.Row, 59) = "OrderRemarks"
            .Item(.Row, 60) = "TagPcs" : .Item(.Row, 61) = "TagGrsWt" : .Item(.Row, 62) = "TagNetWt" : .Item(.Row, 63) = "TagRateId" : .Item(.Row, 64) = "TagDiaWt"
            .Item(.Row, 65) = "TagDiaAmt" : .Item(.Row, 66) = "TagStWt" : .Item(.Row, 67) = "TagStAmt" : .Item(.Row, 68) = "TagDiaPcs" : .Item(.Row, 69) = "TagStPcs"
            .Item(.Row, 70) = "DiaPcs" : .Item(.Row, 71) = "StPcs" : .Item(.Row, 72) = "Maker" : .Item(.Row, 73) = "Tag_No" : .Item(.Row, 74) = "Certificate" : .Item(.Row, 75) = "PC"
            .Item(.Row, 76) = "IntLineset"
            ' A separate loop counter j is declared because i was declared inside the MsfSA With
            ' block. It plays the same role, hiding indexes 0 to 76.
            Dim j As Integer = 0
            For j = 0 To 76 : .Cols(j).Visible = False : Next
            .Item(.Row, 77) = "Sno" : .Cols(77).Width = 30
            .Item(.Row, 78) = "TagNo" : .Cols(78).Width = 80
            .Item(.Row, 79) = "P" : .Cols(79).Width = 15
            .Item(.Row, 80) = "Product" : .Cols(80).Editor = CboSASubName : .Cols(80).Width = 60
            .Item(.Row, 81) = "Qty" : .Cols(81).Width = 50
            .Item(.Row, 82) = "Gross Wt" : .Cols(82).Width = 75
            .Item(.Row, 83) = "Stone Wt" : .Cols(83).Width = 60
            .Item(.Row, 84) = "Net Wt" : .Cols(84).Width = 75
            .Item(.Row, 85) = "Rem Wt" : .Cols(85).Width = 60

            .Item(.Row, 86) = "Stone Amt" : .Cols(86).Width = 75
            .Item(.Row, 87) = "HM" : .Cols(87).Width = 45
            .Item(.Row, 88) = "Method" : .Cols(88).Width = 75
            .Item(.Row, 89) = "Rate" : .Cols(89).Width = 60
            .Item(.Row, 90) = "Amount" : .Cols(90).Width = 90
            .Item(.Row, 91) = "Disc" : .Cols(91).Width = 0
            .Item(.Row, 92) = "Sales Amt" : .Cols(92).Width = 90
            .Item(.Row, 93) = "Tax" : .Cols(93).Width = 60
            .Item(.Row, 94) = "Total" : .Cols(94).Width = 90
            .Item(.Row, 95) = "StaffCode" : .Cols(95).Visible = False
            .Item(.Row, 96) = "Remarks" : .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff" : .Cols(97).Width = 50
            .Item(.Row, 98) = "DiscFlag" : .Cols(98).Visible = False
            .Item(.Row, 99) = "DiscVal" : .Cols(99).Visible = False
            ' The return grid keeps a hidden customer code per line at 100, where the sales grid
            ' keeps the before-discount tax.
            .Item(.Row, 100) = "CusCode" : .Cols(100).Visible = False
            .Item(.Row, 124) = "WholeSale3"
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()
        End With
        ' This first LstStone layout adds 39 columns. Clear at the top of the later LstStone block
        ' removes them and adds a 21-column layout. When the login check below exits early, this
        ' 39-column layout is the one left on the list.
        With LstStone
            .Clear()
            .Items.Clear()
            ' ListView columns are added in order, so their positions are 0, 1, 2 and so on in the
            ' sequence written. Width 0 (Procode, Subcode) keeps a column present but effectively
            ' unseen.
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right) : .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("Procode", 0, HorizontalAlignment.Right) : .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right) : .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right) : .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right) : .Columns.Add("StoneCalc", 75, HorizontalAlignment.Left) : .Columns.Add("StoneLine", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 40, HorizontalAlignment.Right) : .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right) : .Columns.Add("BillType", 75, HorizontalAlignment.Right)
            .Columns.Add("RecIss", 75, HorizontalAlignment.Right) : .Columns.Add("DiaStWt", 75, HorizontalAlignment.Right) : .Columns.Add("DiaStWtCt", 75, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtGM", 75, HorizontalAlignment.Right) : .Columns.Add("Settings", 75, HorizontalAlignment.Right) : .Columns.Add("SalesCode", 75, HorizontalAlignment.Right)
            .Columns.Add("SalesTaxCode", 75, HorizontalAlignment.Right) : .Columns.Add("Counter", 75, HorizontalAlignment.Right) : .Columns.Add("SizeCode", 75, HorizontalAlignment.Right) : .Columns.Add("StSizeCode", 75, HorizontalAlignment.Right)
            .Columns.Add("TagType", 75, HorizontalAlignment.Right) : .Columns.Add("StTagType", 75, HorizontalAlignment.Right) : .Columns.Add("DealerTagID", 75, HorizontalAlignment.Right)
            .Columns.Add("OrderRemarks", 75, HorizontalAlignment.Right) : .Columns.Add("Maker", 75, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left) : .Columns.Add("Certificate", 75, HorizontalAlignment.Left) : .Columns.Add("PC", 75, HorizontalAlignment.Left) : .Columns.Add("IntLineset", 75, HorizontalAlignment.Left)
        End With
        ' LstChit gets 12 columns. Index 9 has an empty header, and F, Flag and DiffAmt are kept
        ' narrow.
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
        ' The number box starts at 0 so that a missing or null maximum still gives 1 after the
        ' increment below.
        Me.TxtRecIssNo.Text = 0
        ' Takes the largest SaleBillNo in the Category table as the basis for the number shown on
        ' a new estimate.
        GSTR = conset.SKDATA("Select max(SaleBillNo) EstNo from Category", conset.MainCon)
        ' An aggregate query like max returns one row even on an empty table, with a null value in
        ' that case. The null check below leaves the 0 in place when that happens.
        If GSTR.Read Then
            If GSTR.Item("EstNo") IsNot DBNull.Value Then Me.TxtRecIssNo.Text = Val(GSTR.Item("EstNo"))
        End If
        ' The reader is closed before any other database calls below, which open further queries
        ' through conset.
        If GSTR.IsClosed = False Then GSTR.Close()
        ' Next number is the maximum plus one. For example, a stored maximum of 57 shows 58, and
        ' an empty table or null maximum shows 1. Val turns any non-numeric text into 0.
        Me.TxtRecIssNo.Text = Val(Me.TxtRecIssNo.Text) + 1
        ' The gold rate comes from conset.bullionJewel. The bill date is passed as dd/MMM/yyyy
        ' text, the rate code is read from the SAVINGGOLDRATECODE parameter's ParamDouble value,
        ' and the SRate field is requested. Val followed by Format "0.00" means a non-numeric
        ' result shows as 0.00.
        Me.TxtGoldRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        Me.TxtSilverRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' The text boxes are copied into conset's shared rates, so other code reading ServerGRate
        ' and ServerSRate sees the rates just loaded for this bill date.
        conset.ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        conset.ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ' The platinum rate is set only on conset.ServerPRate; no text box on this form receives
        ' it. It is looked up the same way, using the SAVINGPLATINUMRATECODE parameter.
        conset.ServerPRate = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' calc1 runs after the grids are rebuilt and the rates are loaded, so it works with empty
        ' grids and the current rates.
        Call calc1()
        ' User name and code are copied from the main form's labels on every reset instead of
        ' being kept from the last estimate.
        Me.lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text : Me.lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' A blank user name shows a message and leaves the method. The customer-field resets, the
        ' rebuilds of LstCustomerThings, LstSales, the second LstStone, LstPurchase and
        ' LstPurStone, the bullion rates and the hiding of FrameFinal are then all skipped.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login") : Exit Sub
        End If
        ' The customer code, order number and due date are held in form-level variables, so they
        ' are reset here as well as the visible fields.
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        TxtCusCode.Text = ""
        TxtDisc.Text = ""
        TxtName.Text = "" : cusflx.Clear() : cusflx.Visible = False
        ' An array of text boxes is blanked in one pass. This includes TxtOtherAmt, which the
        ' earlier clearing lines do not touch.
        Call {TxtAddress1, TxtAddress2, TxtAddress3, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo, TxtPanNo1, TxtCo, TxtDoorNo, TxtOtherAmt}.ToList.ForEach(Sub(t) t.Text = "")
        ' A one-element array lets the same lambda rebuild LstCustomerThings. Clear drops its
        ' columns, 14 are added back, and the list gets fixed bounds of left 54, top 221, width
        ' 918 and height 240 each time.
        Call {LstCustomerThings}.ToList.ForEach(Sub(t)
                                               t.Clear() : t.Items.Clear()
                                               t.Columns.Add("No", 50, HorizontalAlignment.Left)
                                               t.Columns.Add("ProName", 250, HorizontalAlignment.Left)
                                               t.Columns.Add("SubProName", 250, HorizontalAlignment.Left)
                                               t.Columns.Add("ProCode", 0, HorizontalAlignment.Left)
                                               t.Columns.Add("SubProCode", 0, HorizontalAlignment.Left)
                                               t.Columns.Add("Pieces", 75, HorizontalAlignment.Right)
                                               t.Columns.Add("GrsWt", 100, HorizontalAlignment.Right)
                                               t.Columns.Add("DiaPcs", 75, HorizontalAlignment.Right)
                                               t.Columns.Add("DiaWtCt", 100, HorizontalAlignment.Right)
                                               t.Columns.Add("StnPcs", 75, HorizontalAlignment.Right)
                                               t.Columns.Add("StnWtGm", 100, HorizontalAlignment.Right)
                                               t.Columns.Add("Total", 150, HorizontalAlignment.Right)
                                               t.Columns.Add("Remarks", 250, HorizontalAlignment.Right)
                                               t.Columns.Add("EstNo", 250, HorizontalAlignment.Right)
                                               t.Left = 54 : t.Top = 221 : t.Width = 918 : t.Height = 240
                                           End Sub)
        ' FrameFinal is hidden so that the form reopens on the entry view. EntMode is set to 1
        ' again for this path.
        Me.FrameFinal.Visible = False : EntMode = 1
        ' The gold and silver bullion boxes use conset.bullion with the bill date, the value 100
        ' and "G" or "S", and are formatted to two decimals.
        Me.TxtGoldBullion.Text = Format(Val(conset.bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "G")), "0.00")
        Me.TxtSilverBullion.Text = Format(Val(conset.bullion(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 100, "S")), "0.00")
        ' The gold and silver jewel rates are read again with the same date and parameter codes as
        ' before calc1. conset.ServerGRate and ServerSRate are not reassigned here and keep the
        ' values copied earlier.
        Me.TxtGoldRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        Me.TxtSilverRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), Val(conset.SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")
        ' LstSales is rebuilt with 89 columns, indexes 0 to 88; the trailing notes give each
        ' index. Indexes 79 to 84 are unnamed with zero width, and 85 to 88 hold the discount,
        ' sales amount, sales tax and total.
        With LstSales
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 50, HorizontalAlignment.Right)               '0
            .Columns.Add("TagNo", 75, HorizontalAlignment.Right)             '1
            .Columns.Add("Home", 25, HorizontalAlignment.Left)               '2
            .Columns.Add("GrsWt", 75, HorizontalAlignment.Right)             '3
            .Columns.Add("LessWt", 75, HorizontalAlignment.Right)            '4
            .Columns.Add("NetWt", 75, HorizontalAlignment.Right)             '5
            .Columns.Add("Pieces", 75, HorizontalAlignment.Right)            '6
            .Columns.Add("Wastage", 75, HorizontalAlignment.Right)           '7
            .Columns.Add("MC", 75, HorizontalAlignment.Right)                '8
            .Columns.Add("HM", 75, HorizontalAlignment.Right)                '9
            .Columns.Add("ProName", 275, HorizontalAlignment.Left)           '10
            .Columns.Add("SubName", 275, HorizontalAlignment.Left)           '11
            .Columns.Add("Counter", 75, HorizontalAlignment.Right)           '12
            .Columns.Add("StLine", 75, HorizontalAlignment.Right)            '13
            .Columns.Add("Rateid", 75, HorizontalAlignment.Right)            '14
            .Columns.Add("Type", 75, HorizontalAlignment.Right)              '15
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right)          '16
            .Columns.Add("SizeCode", 75, HorizontalAlignment.Right)          '17
            .Columns.Add("MCfix", 75, HorizontalAlignment.Right)             '18
            .Columns.Add("MCgm", 75, HorizontalAlignment.Right)              '19
            .Columns.Add("MCpcs", 75, HorizontalAlignment.Right)             '20
            .Columns.Add("MCper", 75, HorizontalAlignment.Right)             '21
            .Columns.Add("HMfix", 75, HorizontalAlignment.Right)             '22
            .Columns.Add("HMgm", 75, HorizontalAlignment.Right)              '23
            .Columns.Add("HMpcs", 75, HorizontalAlignment.Right)             '24
            .Columns.Add("HMper", 75, HorizontalAlignment.Right)             '25
            .Columns.Add("Wasfix", 75, HorizontalAlignment.Right)            '26
            .Columns.Add("Wasgm", 75, HorizontalAlignment.Right)             '27
            .Columns.Add("Waspcs", 75, HorizontalAlignment.Right)            '28
            .Columns.Add("Wasper", 75, HorizontalAlignment.Right)            '29
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)          '30
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)           '31
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)         '32
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)         '33
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)             '34
            .Columns.Add("Category", 75, HorizontalAlignment.Left)          '35
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)           '36
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)           '37
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)              '38
            .Columns.Add("Total", 75, HorizontalAlignment.Right)            '39
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)            '40
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)            '41
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)         '42
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)        '43
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)      '44
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)      '45
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)      '46
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)       '47
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)       '48
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)         '49
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)      '50
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)     '51
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)        '52
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)        '53
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)      '54
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)      '55
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)      '56
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)      '57
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)       '58
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)       '59
            ' SalesCode and STaxCode have width 0, so they carry values without taking up visible
            ' space.
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)       '60
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)       '61
            .Columns.Add("Dea_TagID", 85, HorizontalAlignment.Left)       '62
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)       '63
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)          '64
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)        '65
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)        '66
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)       '67
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)        '68
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)       '69
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)         '70
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)        '71
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)        '72
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)        '73
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)        '74
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)        '75

            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)   '76
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)            '77
            .Columns.Add("PC", 75, HorizontalAlignment.Left)            '78


            ' Six blank, zero-width columns keep DISC, SALAMT, SALTAX and TOTAL at indexes 85 to
            ' 88.
            .Columns.Add("", 0, HorizontalAlignment.Left)            '79
            .Columns.Add("", 0, HorizontalAlignment.Left)            '80
            .Columns.Add("", 0, HorizontalAlignment.Left)            '81
            .Columns.Add("", 0, HorizontalAlignment.Left)            '82
            .Columns.Add("", 0, HorizontalAlignment.Left)            '83
            .Columns.Add("", 0, HorizontalAlignment.Left)            '84
            .Columns.Add("DISC", 75, HorizontalAlignment.Left)            '85
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)            '86
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)            '87
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)            '88
        End With
        ' Clear removes the 39 columns added to LstStone earlier in this method. The 21 columns
        ' added below are the layout left after a full reset.
        With LstStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right) : .Columns.Add("Home", 25, HorizontalAlignment.Left)
            ' This layout shows stone product and sub-product names at indexes 3 and 4. The codes
            ' are kept at 20 and 21 with zero width.
            .Columns.Add("StProName", 275, HorizontalAlignment.Left) : .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right) : .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right) : .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right) : .Columns.Add("St_Calc", 75, HorizontalAlignment.Left) : .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right) : .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right) : .Columns.Add("SubCode", 0, HorizontalAlignment.Right)
        End With
        ' LstPurchase uses the same 89-column order as LstSales, index for index. The headers
        ' differ only slightly, such as "Lesswt" and "DeaTagID".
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
            ' The index notes from 30 onward match LstSales, so a value stored at a given index in
            ' one list sits at the same index in the other.
            .Columns.Add("StoneWt", 75, HorizontalAlignment.Right)          '30
            .Columns.Add("Dia_Wt", 75, HorizontalAlignment.Right)           '31
            .Columns.Add("StoneAmt", 75, HorizontalAlignment.Right)         '32
            .Columns.Add("Dia_Amt", 100, HorizontalAlignment.Right)         '33
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)             '34
            .Columns.Add("Category", 75, HorizontalAlignment.Left)          '35
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)           '36
            .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)           '37
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)              '38
            .Columns.Add("Total", 75, HorizontalAlignment.Right)            '39
            .Columns.Add("GRate", 75, HorizontalAlignment.Right)            '40
            .Columns.Add("SRate", 75, HorizontalAlignment.Right)            '41
            .Columns.Add("Metal", 25, HorizontalAlignment.Left)         '42
            .Columns.Add("EstNo", 75, HorizontalAlignment.Right)        '43
            .Columns.Add("CusCode", 75, HorizontalAlignment.Right)      '44
            .Columns.Add("ProCode", 75, HorizontalAlignment.Right)      '45
            .Columns.Add("SubCode", 75, HorizontalAlignment.Right)      '46
            .Columns.Add("StnTax", 75, HorizontalAlignment.Right)       '47
            .Columns.Add("DiaTax", 75, HorizontalAlignment.Right)       '48
            .Columns.Add("TagID", 75, HorizontalAlignment.Left)         '49
            .Columns.Add("BillType", 75, HorizontalAlignment.Left)      '50
            .Columns.Add("OpenClose", 85, HorizontalAlignment.Left)     '51
            .Columns.Add("DiaWt", 75, HorizontalAlignment.Right)        '52
            .Columns.Add("StnWt", 75, HorizontalAlignment.Right)        '53
            .Columns.Add("DiaWtCt", 75, HorizontalAlignment.Right)      '54
            .Columns.Add("StnWtCt", 75, HorizontalAlignment.Right)      '55
            .Columns.Add("DiaWtGm", 75, HorizontalAlignment.Right)      '56
            .Columns.Add("StnWtGm", 75, HorizontalAlignment.Right)      '57
            .Columns.Add("Purity", 75, HorizontalAlignment.Right)       '58
            .Columns.Add("PureWt", 75, HorizontalAlignment.Right)       '59
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)       '60
            .Columns.Add("STaxCode", 0, HorizontalAlignment.Right)       '61
            .Columns.Add("DeaTagID", 85, HorizontalAlignment.Left)       '62
            .Columns.Add("Remarks", 75, HorizontalAlignment.Left)       '63
            .Columns.Add("TagPcs", 75, HorizontalAlignment.Right)          '64
            .Columns.Add("TagGrsWt", 85, HorizontalAlignment.Right)        '65
            .Columns.Add("TagNetWt", 85, HorizontalAlignment.Right)        '66
            .Columns.Add("TagRateId", 85, HorizontalAlignment.Right)       '67
            .Columns.Add("TagDiaWt", 85, HorizontalAlignment.Right)        '68
            .Columns.Add("TagDiaAmt", 85, HorizontalAlignment.Right)       '69
            .Columns.Add("TagStWt", 85, HorizontalAlignment.Right)         '70
            .Columns.Add("TagStAmt", 85, HorizontalAlignment.Right)        '71
            .Columns.Add("TagDiaPcs", 85, HorizontalAlignment.Right)        '72
            .Columns.Add("TagStPcs", 85, HorizontalAlignment.Right)        '73
            .Columns.Add("DiaPcs", 85, HorizontalAlignment.Right)        '74
            .Columns.Add("StPcs", 85, HorizontalAlignment.Right)        '75

            .Columns.Add("Tag_No", 75, HorizontalAlignment.Left)   '76
            .Columns.Add("Certificate", 75, HorizontalAlignment.Left)            '77
            .Columns.Add("PC", 75, HorizontalAlignment.Left)            '78


            ' As in LstSales, blank zero-width columns 79 to 84 hold DISC and the columns after it
            ' at indexes 85 to 88.
            .Columns.Add("", 0, HorizontalAlignment.Left)            '79
            .Columns.Add("", 0, HorizontalAlignment.Left)            '80
            .Columns.Add("", 0, HorizontalAlignment.Left)            '81
            .Columns.Add("", 0, HorizontalAlignment.Left)            '82
            .Columns.Add("", 0, HorizontalAlignment.Left)            '83
            .Columns.Add("", 0, HorizontalAlignment.Left)            '84
            .Columns.Add("DISC", 75, HorizontalAlignment.Left)            '85
            .Columns.Add("SALAMT", 75, HorizontalAlignment.Left)            '86
            .Columns.Add("SALTAX", 75, HorizontalAlignment.Left)            '87
            .Columns.Add("TOTAL", 75, HorizontalAlignment.Left)            '88
        End With
        ' LstPurStone gets the same 21-column layout as the final LstStone, so stone lines for
        ' purchases and sales share column positions.
        With LstPurStone
            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left) : .Columns.Add("Tagno", 75, HorizontalAlignment.Right) : .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("StProName", 275, HorizontalAlignment.Left) : .Columns.Add("StSubName", 275, HorizontalAlignment.Left)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right) : .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right) : .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("StProcode", 150, HorizontalAlignment.Right) : .Columns.Add("StSubcode", 150, HorizontalAlignment.Right)
            .Columns.Add("SalesMan", 75, HorizontalAlignment.Right) : .Columns.Add("St_Calc", 75, HorizontalAlignment.Left) : .Columns.Add("St_Line", 75, HorizontalAlignment.Right)
            .Columns.Add("D/St", 50, HorizontalAlignment.Right) : .Columns.Add("Category", 75, HorizontalAlignment.Left) : .Columns.Add("TaxPer", 75, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right) : .Columns.Add("Total", 75, HorizontalAlignment.Right)
            ' The product and sub-product codes sit at indexes 19 and 20 with zero width. They are
            ' stored alongside the visible stone product names at 3 and 4.
            .Columns.Add("ProCode", 0, HorizontalAlignment.Right) : .Columns.Add("SubCode", 0, HorizontalAlignment.Right)
        End With
    End Sub
End Class
