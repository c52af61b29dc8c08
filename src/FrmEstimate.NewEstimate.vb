' Resets the estimate form for a new entry. It reads the latest session date and stops early if
' there is none, then rebuilds every entry grid and list view from scratch. After that it proposes
' the next estimate number and loads the day's metal rates. Control runs top to bottom in one
' handler, and the session-date check must come first because every rate lookup below is keyed on
' DtpBillDate. The date reader on TranCon is closed before the BControl read reuses that
' connection. Form-level state such as EntMode, IntLineSet, DateValid and the Server rate fields
' is set here, and the method ends by handing over to calc1, FrmEstimate_Activated and the
' cash-counter logic.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions
Imports System.Math
Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every block below empties its control before adding headers or items, so clicking New again
    ''' leaves one set of columns and list entries, not a duplicate set.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Form-level flags are set to their starting values for a fresh estimate (EntMode 1,
        ' IntLineSet 0), and the first tab is brought to the front.
        FormStarted = True
        Me.TabEstimate.SelectedIndex = 0
        EntMode = 1
        ' Discount, customer and staff fields are emptied so nothing typed for a previous estimate
        ' carries into the new one.
        TxtDisc.Text = ""
        TxtDiscount.Text = ""
        IntLineSet = 0
        TxtCusID.Text = ""
        TxtCell.Text = ""
        TxtNames.Text = ""
        TxtStaffName.Text = ""
        ' The user name and code are copied from the main form's labels, so they show whoever is
        ' signed in at the moment New is clicked.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' Only the estimate panel is shown; the collection area and both chit controls are hidden
        ' at this point.
        PanelEstimate.Visible = True
        DataColl.Visible = False
        FrameChit.Visible = False
        MsfChit.Visible = False
        Dim DRS As SqlDataReader
        ' Reads the newest CurDate for project code 4 on TranCon; this date becomes the bill date
        ' and the date passed to every rate lookup below.
        DRS = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)

        ' If the reader returns no row at all, this falls to the second "Date Session Failed"
        ' branch. That branch also clears DateValid.
        If DRS.Read = True Then
            ' Max with no GROUP BY returns one row even when nothing matches, holding NULL;
            ' appending "" turns that DBNull into an empty string, so this test catches the
            ' no-date case and sends it to the first failure branch.
            If Trim(DRS("Dates") & "") <> "" Then
                ' Formatting to dd/MMM/yyyy and assigning the string back drops any time-of-day
                ' part, so the picker holds the date alone.
                DtpBillDate.Value = Format(DRS("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                ' Close does not end this method and execution carries on; the DateValid check
                ' after the reader is closed is what stops the rest of the setup.
                Me.Close()

            End If
        Else
            MsgBox("Date Session Failed")
            DateValid = False
            Me.Close()
        End If
        ' The reader must be closed before returning or reading BControl. A SqlConnection without
        ' multiple active result sets allows only one open reader, and TranCon is used again
        ' below.
        If DRS.IsClosed = False Then
            DRS.Close()
        End If
        ' Leaves before any grid is built when no session date was found; by now the form has
        ' already been asked to close.
        If DateValid = False Then
            Exit Sub
        End If

        LstAddress.Items.Clear()

        CboTransactionType.Text = "SALES"
        ' The unit list is emptied before the three units are added, so repeated clicks never
        ' duplicate them.
        With CboPCW
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")
        End With

        ' CboPCWP gets the same three units in the same order as CboPCW, so a given index names
        ' the same unit in both lists.
        With CboPCWP
            .Items.Clear()
            .Items.Add("PIECES")
            .Items.Add("GRAM")
            .Items.Add("CARAT")

        End With

        'SATAB GRID
        With MsfSA
            ' Clear wipes the old cell contents, and Rows.Count = 1 drops every data row, leaving
            ' row 0 for the titles. 125 columns give indices 0 to 124.
            .Clear()
            .Cols.Count = 125
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            ' Columns 0 to 76 are storage fields for tag, charge, stone, tax and purity details.
            ' They are labelled with their field names and then hidden by the loop below.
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
            ' Hiding rather than removing these columns keeps their values readable and writable
            ' from code while only the display columns show.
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
            ' The Product column edits through CboSASubName, the same combo that MsfSR uses for
            ' its column 80.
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
            .Cols(88).Width = 95
            .Item(.Row, 89) = "Rate"
            .Cols(89).Width = 60
            .Item(.Row, 90) = "Amount"
            .Cols(90).Width = 90
            .Item(.Row, 91) = "Disc"
            ' Width 0 takes the Disc column off screen while its Visible property stays True,
            ' unlike the columns hidden with Visible = False.
            .Cols(91).Width = 0
            .Item(.Row, 92) = "Sales Amt"
            .Cols(92).Width = 90
            .Item(.Row, 93) = "Tax"
            .Cols(93).Width = 60
            .Item(.Row, 94) = "Total"
            .Cols(94).Width = 90
            ' Columns 95 to 122 carry staff, discount, pre-discount amounts and the P-prefixed
            ' wastage, MC and HM settings. Each is hidden either here or by the loop after column
            ' 124.
            .Item(.Row, 95) = "StaffCode"
            .Cols(95).Visible = False
            .Item(.Row, 96) = "Remarks"
            .Cols(96).Visible = False
            .Item(.Row, 97) = "Staff"
            .Cols(97).Width = 50
            .Item(.Row, 98) = "DiscFlag"
            .Cols(98).Visible = False
            .Item(.Row, 99) = "DiscVal"
            .Cols(99).Visible = False
            .Item(.Row, 100) = "TaxBeforeDiscount"
            .Cols(100).Visible = False
            .Item(.Row, 101) = "TotalBeforeDiscount"
            .Cols(101).Visible = False
            .Item(.Row, 102) = "AmtBeforeDiscount"
            .Cols(102).Visible = False
            .Item(.Row, 103) = "Discount"
            .Cols(103).Visible = False
            ' Column 104 gets no title, so it stays blank in the header row, and the loop below
            ' hides it.
            .Item(.Row, 105) = "PRG"
            .Cols(105).Visible = False
            .Item(.Row, 106) = "PurRate"
            .Cols(106).Visible = False
            .Item(.Row, 107) = "PPurity"
            .Cols(107).Visible = False
            .Item(.Row, 108) = "PRate"
            .Cols(108).Visible = False
            .Item(.Row, 109) = "PWasPer"
            .Cols(109).Visible = False
            .Item(.Row, 110) = "PWasGm"
            .Cols(110).Visible = False
            .Item(.Row, 111) = "PWasFix"
            .Cols(111).Visible = False
            .Item(.Row, 112) = "PWasPcs"
            .Cols(112).Visible = False
            .Item(.Row, 113) = "PMCPer"
            .Cols(113).Visible = False
            .Item(.Row, 114) = "PMCGm"
            .Cols(114).Visible = False
            .Item(.Row, 115) = "PMCFix"
            .Cols(115).Visible = False
            .Item(.Row, 116) = "PMCPcs"
            .Cols(116).Visible = False
            .Item(.Row, 117) = "PHMPer"
            .Cols(117).Visible = False
            .Item(.Row, 118) = "PHMGm"
            .Cols(118).Visible = False
            .Item(.Row, 119) = "PHMFix"
            .Cols(119).Visible = False
            .Item(.Row, 120) = "PHMPcs"
            .Cols(120).Visible = False
            .Item(.Row, 121) = "StockDate"
            .Cols(121).Visible = False
            .Item(.Row, 122) = "PlusDate"
            .Cols(122).Visible = False
            .Item(.Row, 123) = "Days"
            .Cols(123).Width = 50
            .Cols(123).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            .Item(.Row, 124) = "WholeSale3"
            ' This loop hides 100 to 124 including Days, so column 123 has to be made visible
            ' again afterwards; swapping the two steps would leave Days hidden.
            For I = 100 To 124
                .Cols(I).Visible = False
            Next
            .Cols(123).Visible = True
            ' Adds the first empty data row, taking Rows.Count from 1 to 2. The cursor goes to row
            ' 1 at column 78 (TagNo), so entry starts with the tag number.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Row = .Rows.Count - 1
            .Col = 78
            ' The focus goes to MsfSA for now, but the cash-counter step at the end may move it to
            ' CboCashCounter.
            .Focus()

        End With
        'PURVASE GRID
        With MsfPU
            ' The purchase grid has 28 columns (indices 0 to 27) with row 0 as titles. Unlike
            ' MsfSA, each column's visibility is set one by one, with no hiding loop.
            .Clear()
            .Cols.Count = 28
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"

            .Cols(0).Width = 30
            ' Reloads the stock types on MainCon, keeping only rows whose Active is not N and
            ' whose Purchase is Y, sorted by name. Because of isnull, a NULL Active counts as
            ' active and a NULL Purchase excludes the row. The combo is taken from the helper's
            ' return value before it becomes the editor for column 1.
            CboStockType = FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", MainCon, "")
            .Item(.Row, 1) = "StockYype"
            .Cols(1).Width = 190
            .Cols(1).Editor = CboStockType
            .Item(.Row, 2) = "Cash/Exchange"
            .Cols(2).Width = 80
            ' Columns 1, 2, 3 and 24 edit through their own drop-down combos.
            .Cols(2).Editor = CboCashExchange
            .Item(.Row, 3) = "Method"
            .Cols(3).Width = 80
            .Cols(3).Editor = CboMethod
            .Item(.Row, 4) = "Product"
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
            .Item(.Row, 24) = "Remarks"
            .Cols(24).Editor = CboPRemarks
            .Item(.Row, 25) = "EstNo"
            .Cols(25).Visible = False
            ' Defaults Cash/Exchange to the combo's second item. This needs at least two items
            ' already loaded; with fewer, the index lookup throws ArgumentOutOfRangeException.
            CboCashExchange.Text = CboCashExchange.Items(1)

            .Item(.Row, 26) = "StoneWt"
            .Cols(26).Width = 60

            .Item(.Row, 27) = "StaffCode"
            .Cols(27).Visible = False

            ' Adds one empty data row and puts the current cell at column 1 (stock type), so a
            ' purchase line starts by choosing its type.
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Row = .Rows.Count - 1
            .Col = 1

        End With
        'STATAB GRID
        With MsfSR
            ' MsfSR uses the same 125-column layout as MsfSA through column 99, with three
            ' differences: Method is 75 wide instead of 95, column 100 holds TCusCode, and columns
            ' 101 to 104 get no title.
            .Clear()
            .Cols.Count = 125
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
            Dim I As Integer
            ' As in MsfSA, storage columns 0 to 76 are labelled first and then hidden.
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
            .Cols(91).Width = 0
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
            .Item(.Row, 98) = "DiscFlag"
            .Cols(98).Visible = False
            .Item(.Row, 99) = "DiscVal"
            .Cols(99).Visible = False
            .Item(.Row, 100) = "TCusCode"
            .Cols(100).Visible = False
            .Item(.Row, 105) = "PRG"
            .Cols(105).Visible = False
            .Item(.Row, 106) = "PurRate"
            .Cols(106).Visible = False
            .Item(.Row, 107) = "PPurity"
            .Cols(107).Visible = False
            .Item(.Row, 108) = "PRate"
            .Cols(108).Visible = False
            .Item(.Row, 109) = "PWasPer"
            .Cols(109).Visible = False
            .Item(.Row, 110) = "PWasGm"
            .Cols(110).Visible = False
            .Item(.Row, 111) = "PWasFix"
            .Cols(111).Visible = False
            .Item(.Row, 112) = "PWasPcs"
            .Cols(112).Visible = False
            .Item(.Row, 113) = "PMCPer"
            .Cols(113).Visible = False
            .Item(.Row, 114) = "PMCGm"
            .Cols(114).Visible = False
            .Item(.Row, 115) = "PMCFix"
            .Cols(115).Visible = False
            .Item(.Row, 116) = "PMCPcs"
            .Cols(116).Visible = False
            .Item(.Row, 117) = "PHMPer"
            .Cols(117).Visible = False
            .Item(.Row, 118) = "PHMGm"
            .Cols(118).Visible = False
            .Item(.Row, 119) = "PHMFix"
            .Cols(119).Visible = False
            .Item(.Row, 120) = "PHMPcs"
            .Cols(120).Visible = False
            .Item(.Row, 121) = "StockDate"
            .Cols(121).Visible = False
            .Item(.Row, 122) = "PlusDate"
            .Cols(122).Visible = False
            .Item(.Row, 123) = "Days"
            .Cols(123).Width = 50
            .Cols(123).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

            .Item(.Row, 124) = "WholeSale3"
            ' The loop starts at 101 because TCusCode at 100 is already hidden above. Days at 123
            ' is then shown again, as in MsfSA.
            For I = 101 To 124
                .Cols(I).Visible = False
            Next
            .Cols(123).Visible = True
            .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1
            .Row = .Rows.Count - 1
            ' MsfSR gets no Focus call, so MsfSA keeps the focus it was given earlier.
            .Col = 78

        End With

        ' ListView.Clear removes both the items and the column headers, which is why every column
        ' is added again. Without it, each click would append another full set of headers.
        With LstStone
            .Clear()
            .Items.Clear()
            ' The stone list starts with Rno, Tagno and Home, the same leading fields as MsfSA
            ' columns 0 to 2. Columns of width 0 carry codes and flags on each item without
            ' showing them.
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Left)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)
            .Columns.Add("Procode", 0, HorizontalAlignment.Right)
            .Columns.Add("Subcode", 0, HorizontalAlignment.Right)
            .Columns.Add("Pcs", 50, HorizontalAlignment.Right)
            .Columns.Add("Weight", 75, HorizontalAlignment.Right)
            .Columns.Add("Rate", 75, HorizontalAlignment.Right)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Stone Product", 150, HorizontalAlignment.Left)
            .Columns.Add("Stone Name", 150, HorizontalAlignment.Left)
            .Columns.Add("SalesMan", 0, HorizontalAlignment.Right)
            .Columns.Add("Calc", 40, HorizontalAlignment.Left)
            .Columns.Add("StoneLine", 40, HorizontalAlignment.Right)
            .Columns.Add("D/St", 40, HorizontalAlignment.Left)
            .Columns.Add("Category", 0, HorizontalAlignment.Left)
            .Columns.Add("Tax%", 40, HorizontalAlignment.Right)
            .Columns.Add("Tax", 75, HorizontalAlignment.Right)
            .Columns.Add("Total", 75, HorizontalAlignment.Right)
            .Columns.Add("Type", 40, HorizontalAlignment.Right)
            .Columns.Add("R/I", 40, HorizontalAlignment.Right)
            .Columns.Add("DiaStWt", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtCt", 0, HorizontalAlignment.Right)
            .Columns.Add("DiaStWtGM", 0, HorizontalAlignment.Right)
            .Columns.Add("Settings", 0, HorizontalAlignment.Right)
            .Columns.Add("SalesCode", 0, HorizontalAlignment.Right)
            .Columns.Add("SalesTaxCode", 0, HorizontalAlignment.Right)
            .Columns.Add("Counter", 0, HorizontalAlignment.Right)
            .Columns.Add("SizeCode", 0, HorizontalAlignment.Right)
            .Columns.Add("StSizeCode", 0, HorizontalAlignment.Right)
            .Columns.Add("TagType", 0, HorizontalAlignment.Right)
            .Columns.Add("StTagType", 0, HorizontalAlignment.Right)
            .Columns.Add("DealerTagID", 0, HorizontalAlignment.Right)
            .Columns.Add("OrderRemarks", 0, HorizontalAlignment.Right)
            .Columns.Add("Maker", 0, HorizontalAlignment.Right)
            .Columns.Add("Tag_No", 0, HorizontalAlignment.Left)
            .Columns.Add("Certificate", 0, HorizontalAlignment.Left)
            .Columns.Add("PC", 0, HorizontalAlignment.Left)
            .Columns.Add("IntLineset", 0, HorizontalAlignment.Left)
        End With

        ' LstStP shares its leading fields with LstStone but shows most code columns at width 75.
        ' It has no Type, R/I or IntLineset columns, so subitem indices after Total differ between
        ' the two lists.
        With LstStP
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
        End With

        ' LstPurStone shows stone product and sub names in wide columns and also keeps the stone
        ' codes. It ends with ProCode and SubCode at width 0.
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

        ' The chit list headers are rebuilt in a fixed order, and column 9 has an empty title.
        ' Inserting a column here shifts the subitem index of every later value.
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

        ' The chit grid gets a fixed 987 by 199 size and 14 columns, with row 0 as titles. Unlike
        ' the entry grids, it gets no empty data row here.
        With MsfChit
            .Clear()
            .Width = 987
            .Height = 199
            .Rows.Count = 1
            .Cols.Count = 14

            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Item(.Row, 1) = "SavNo"
            .Item(.Row, 2) = "Weight"
            .Item(.Row, 3) = "Was%"
            .Item(.Row, 4) = "MC%"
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
        ' The chit discount and card boxes are emptied along with the chit controls above.
        TxtChitDiscount.Text = ""
        TxtChitCard.Text = ""
        Dim DRE As SqlDataReader
        ' Starts at 0 so that, when BControl has no row or a NULL EstNo, the increment below
        ' yields 1.
        TxtRecIssNo.Text = 0
        ' Reads EstNo from the first BControl row on TranCon, which is free again now that DRS is
        ' closed.
        DRE = SKDATA("Select * from BControl", TranCon)
        If DRE.Read = True Then
            ' A NULL EstNo leaves the 0 set above in place.
            If DRE("EstNo") IsNot DBNull.Value Then
                TxtRecIssNo.Text = Val(DRE("EstNo"))
            End If
        End If
        ' Closed whether or not a row was read, leaving TranCon free for any later reader.
        If DRE.IsClosed = False Then
            DRE.Close()
        End If

        ' Proposes the next number: an EstNo of 57 shows 58. Val reads only the leading digits, so
        ' text such as 12A gives 12 and then 13.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' Each rate uses the bill date and the code held in the matching SKPARAMCONTROL parameter.
        ' Val then CInt turn the stored double into an integer code, and the SRate result is shown
        ' to two places: 6123.456 becomes 6123.46, and a non-numeric result becomes 0.00.
        TxtGoldRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), CInt(Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble"))), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), CInt(Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble"))), "SRate")), "0.00")

        ' The loaded rates are copied into form-level fields after formatting. Platinum has no
        ' text box here, so its rate is fetched straight into ServerPRate.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ServerPRate = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), CInt(Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble"))), "SRate")), "0.00")
        ' calc1 and the Activated handler run only after the grids, estimate number and rates are
        ' in place, so whatever they read sees the new estimate's values. The Activated handler
        ' receives this click's e.
        calc1()
        FrmEstimate_Activated(Me, e)
        ' If the box is empty and exactly one counter is listed, that counter is chosen and its
        ' KeyDown handler runs with the form-level E1 as the key args. With no counters or
        ' several, the focus is left on the combo for the user to pick. A counter that is already
        ' filled runs the handler straight away.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
    End Sub

End Class
