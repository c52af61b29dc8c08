' Resets the other-issue entry form to a blank new-entry state and rebuilds the layout of every
' grid and list it uses. Cls clears the customer and payment fields and recreates the header row
' and column set of the MsfSA, MsfSR and MsfPU grids and of the ListView controls. It proposes the
' next issue number as one more than the highest stored in BControl. It also loads the gold,
' silver and platinum rates for the bill date into the rate boxes and into ServerGRate,
' ServerSRate and ServerPRate, and runs calc1. Every column here is addressed by position, so
' inserting or moving one shifts the index of every column after it. When the main form shows no
' user name, Cls stops after calc1 and leaves the later fields and lists as they were.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Safe to call again and again. Each grid and ListView that gets columns is cleared or sized
    ''' first, so columns do not pile up from one reset to the next. EntMode is set to 1 both here
    ''' and near the end, and IntLineSet restarts at 0 for the new entry.
    ''' </summary>
    Private Sub Cls()
        EntMode = 1
        IntLineSet = 0
        TxtRemarks.Text = ""
        TxtCusID.Text = ""
        TxtCell.Text = ""
        TxtNames.Text = ""
        ' Only the items of LstAddress are removed; its columns are not touched.
        LstAddress.Items.Clear()
        TxtName.Text = ""
        TxtCusCode.Text = ""
        TxtAddress1.Text = ""
        TxtAddress2.Text = ""
        TxtAddress3.Text = ""
        TxtPanNo.Text = ""
        TxtCellNo.Text = ""
        TxtPhone.Text = ""
        TxtPincode.Text = ""
        TxtCo.Text = ""
        TxtDoorNo.Text = ""
        ' The customer lookup grid is hidden here and is cleared further down, after the user
        ' check.
        cusflx.Visible = False
        TxtStaffName.Text = ""

        ' MsfSA is rebuilt with 121 columns and a single row, the header row 0. Columns 0–76 are
        ' hidden data columns, 77–97 make up the visible entry layout except for 95 and 96, and
        ' 98–120 are hidden. Columns 104–120 get no header text at all.
        With MsfSA
            .Clear()
            ' The column count is set before any header is written, so every index written below,
            ' up to 120, already exists.
            .Cols.Count = 121
            .Rows.Count = 1
            ' Rows.Count is 1, so .Row becomes 0 and every .Item(.Row, n) below writes into the
            ' header row.
            .Row = .Rows.Count - 1
            ' Headers 0–76 name the hidden fields carried with each item row. MsfSR uses the same
            ' names at the same positions.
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

            Dim i As Integer

            ' All 77 data columns are hidden in one pass after their headers are set. Showing one
            ' of them later needs only its Visible flag and a width.
            For i = 0 To 76
                .Cols(i).Visible = False
            Next i

            ' From here on each shown column gets a header and a fixed width. Sno at 77 is the
            ' leftmost visible column.
            .Item(.Row, 77) = "Sno"
            .Cols(77).Width = 30

            .Item(.Row, 78) = "TagNo"
            .Cols(78).Width = 80

            .Item(.Row, 79) = "P"
            .Cols(79).Width = 15

            .Item(.Row, 80) = "Product"
            ' Product cells are edited through the CboSASubName combo. MsfSR attaches the same
            ' combo to its own column 80, so both grids share one editor control and its item
            ' list.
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

            ' StaffCode and Remarks stay hidden, while the Staff column at 97 is shown with a
            ' width.
            .Item(.Row, 95) = "StaffCode"
            .Cols(95).Visible = False

            .Item(.Row, 96) = "Remarks"
            .Cols(96).Visible = False

            .Item(.Row, 97) = "Staff"
            .Cols(97).Width = 50

            ' Columns 98–103 are named for the discount, for amount, tax and total before
            ' discount, and for the discount flag and value. All of them are hidden.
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

            ' Hides 98–120 in one pass. Columns 98–103 were already hidden above, and 104–120 are
            ' hidden only here, so the unlabeled columns never appear.
            For i = 98 To 120
                .Cols(i).Visible = False
            Next i

            ' The current cell is left on the TagNo header cell, row 0 and column 78, before focus
            ' is requested. The later Focus calls on MsfPU and MsfSR come after this one.
            .Row = .Rows.Count - 1
            .Col = 78
            .Focus()

        End With

        ' MsfPU is the 24-column grid, indexes 0–23, again holding only its header row. Columns 4
        ' and 18–23 are hidden.
        With MsfPU
            .Clear()
            .Cols.Count = 24
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Sno"
            .Cols(0).Width = 30

            ' The stock-type combo is refilled from the StockType table on every reset. It lists
            ' only rows whose Active is not 'N' and whose Purchase is 'Y', sorted by StockType.
            ' Example: a row with Active null and Purchase 'Y' is listed, because isnull makes
            ' Active '' and '' is not 'N'. A row with Purchase null is left out, because '' is not
            ' 'Y'.
            CboStockType = conset.FillComboBoxNormal(CboStockType, "Select StockType From StockType with (nolock) where isnull(Active,'')<>'N' and isnull(Purchase,'')='Y' order by StockType", conset.MainCon, "")
            .Item(.Row, 1) = "StockYype"
            .Cols(1).Width = 190
            ' The combo is attached as the column editor only after it has been refilled, so
            ' editing opens on the fresh list.
            .Cols(1).Editor = CboStockType


            .Item(.Row, 2) = "Cash/Exchange"
            .Cols(2).Width = 80
            .Cols(2).Editor = CboCashExchange

            .Item(.Row, 3) = "Method"
            .Cols(3).Width = 80
            .Cols(3).Editor = CboMethod

            ' Product at column 4 is hidden, so the visible purchase columns jump from Method at 3
            ' to Qty at 5.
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

            ' As in MsfSA, the current cell is put on the header row, here at column 1.
            .Row = .Rows.Count - 1
            .Col = 1
            .Focus()
        End With

        ' MsfSR gets the same 121-column layout as MsfSA, index for index, so a column number
        ' means the same field in both grids.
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

            Dim i As Integer

            For i = 0 To 76
                .Cols(i).Visible = False
            Next i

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
            ' Hides 98–120 exactly as in MsfSA.
            For i = 98 To 120
                .Cols(i).Visible = False
            Next i
            .Row = .Rows.Count - 1
            .Col = 78
            ' This Focus call comes after those on MsfSA and MsfPU, so it is the last focus
            ' request Cls makes.
            .Focus()

        End With

        ' ListView.Clear removes both items and columns. This LstStone layout therefore lasts only
        ' until the block near the end rebuilds LstStone with different columns. It survives only
        ' when Cls exits early at the user check.
        With LstStone

            .Clear()
            .Items.Clear()
            .Columns.Add("Rno", 25, HorizontalAlignment.Left)
            .Columns.Add("Tagno", 75, HorizontalAlignment.Right)
            .Columns.Add("Home", 25, HorizontalAlignment.Left)

            ' Zero-width columns keep Procode and Subcode in each row but out of sight.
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

        ' The number starts at 0, so a missing row or a null maximum still gives 1 after the
        ' increment below.
        TxtRecIssNo.Text = 0
        Dim Rs As SqlDataReader
        ' SKDATA returns an open reader on TranCon. An aggregate max() without GROUP BY always
        ' yields one row, whose value is null when BControl holds no otherissueno.
        Rs = SKDATA("Select max(otherissueno) EstNo from BControl", TranCon)
        If Rs.Read Then
            ' Example: a stored maximum of 57 puts 57 here, and the box then shows 58. A null
            ' maximum skips this assignment, and the box shows 1.
            If Not Rs.Item("EstNo") Is DBNull.Value Then
                TxtRecIssNo.Text = Val(Rs.Item("EstNo"))
            End If
        End If
        ' The reader is closed so TranCon is not left with an open reader for the commands that
        ' follow.
        If Not Rs.IsClosed Then Rs.Close()
        ' Val turns the box text back into a number before adding one. Nothing in Cls writes this
        ' number back to BControl.
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        ' Formatting the bill date as dd/MMM/yyyy and converting it back with CDate drops the time
        ' of day, so the rate lookup gets the date alone. The rate code is the ParamDouble value
        ' stored under SAVINGGOLDRATECODE. The SRate result is shown with two decimals, so 5432.5
        ' shows as 5432.50, and a non-numeric or empty result shows as 0.00 through Val.
        TxtGoldRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' ServerGRate and ServerSRate take the rates just loaded into the boxes, formatted again
        ' to two decimals.
        ServerGRate = Format(Val(TxtGoldRate.Text), "0.00")
        ServerSRate = Format(Val(TxtSilverRate.Text), "0.00")
        ' Platinum is looked up directly with the SAVINGPLATINUMRATECODE parameter, because no
        ' platinum text box is filled here.
        ServerPRate = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGPLATINUMRATECODE", "ParamDouble")), "SRate")), "0.00")



        ' calc1 runs here, after the grids are reset but before the user check and before the
        ' payment, discount and balance boxes below are cleared.
        calc1()
        ' The logged-in user's name and code are copied from the main form on every reset.
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text
        ' A blank or all-space user name shows a message and ends the reset here. The payment
        ' boxes, the payment and customer lists, the sales and purchase lists and the bullion
        ' boxes stay as they were, and LstStone keeps the first layout built above.
        If Trim(lblUserName.Text) = "" Then
            MsgBox("Kindly Valid Login")
            Exit Sub
        End If
        ' Customer code, order number and due date are cleared for the new entry. OrdAdvance is
        ' reset further down.
        cuscode = 0
        OrderNo = ""
        StrDueDate = ""
        TxtAdvance.Text = ""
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
        ' Both date boxes are given the blank pattern text instead of a date.
        DtpChildDob.Text = "__-__-____"
        DtpWeddingDate.Text = "__-__-____"
        With cusflx
            .Clear()
            .Visible = False
        End With
        ' LstChit is cleared again below, when its columns are rebuilt.
        LstChit.Clear()
        LstCollection.Clear()




        ' LstCreditCard and LstBank get the same 11-column shape, indexes 0–10, with Flag last at
        ' index 10 in both.
        With LstCreditCard
            .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("CardName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Card_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Card_Date", 80, HorizontalAlignment.Left)

            .Columns.Add("comm%", 75, HorizontalAlignment.Right)  ' newly added oct 30
            .Columns.Add("comm", 75, HorizontalAlignment.Right)

            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)

            .Columns.Add("Flag", 50, HorizontalAlignment.Right) ' this col is newly added to avoid double entry in tbilltran 21/07/2010
        End With

        With LstBank
            .Clear() ' added new column flag to avoid double entry
            .Columns.Add("Nos", 35, HorizontalAlignment.Right)
            .Columns.Add("BankName", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 90, HorizontalAlignment.Right)
            .Columns.Add("F", 20, HorizontalAlignment.Left)
            .Columns.Add("Chq_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Chq_Date", 80, HorizontalAlignment.Left)
            .Columns.Add("comm%", 75, HorizontalAlignment.Right)  ' newly added oct 30
            .Columns.Add("comm", 75, HorizontalAlignment.Right)
            .Columns.Add("AccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("CHARGEAccCode", 75, HorizontalAlignment.Right)
            .Columns.Add("Flag", 50, HorizontalAlignment.Right) ' this col is newly added to avoid double entry in tbilltran 21/07/2010
        End With

        ' LstChit ends with 12 columns. Index 9 has an empty header, Flag sits at 10 as in the
        ' card and bank lists, and DiffAmt is at 11.
        With LstChit
            .Clear() 'added new col flag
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
            .Columns.Add("Flag", 50, HorizontalAlignment.Right) ' this col is newly added to avoid double entry in tbilltran 21/07/2010
            .Columns.Add("DiffAmt", 50, HorizontalAlignment.Right) ' this col is newly added to avoid double entry in tbilltran 22/02/2011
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
        ' Other amount, round-off, balance-to-be and slip number start blank, and OrdAdvance
        ' starts at 0. No figure from the previous entry carries into the new one.
        TxtOtherAmt.Text = ""
        TxtRoundOff.Text = ""
        TxtToBeBalance.Text = ""
        TxtSlipNo.Text = ""
        OrdAdvance = 0

        ' ProCode and SubProCode are hidden with zero width. The list is moved and sized to the
        ' same fixed bounds on every reset, so any change to its bounds since the last reset is
        ' undone.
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
            .Columns.Add("EstNo", 250, HorizontalAlignment.Right) ' newly added %

            .Left = 54
            .Top = 221
            .Width = 918
            .Height = 240

        End With
        ' The final settlement frame is hidden, and EntMode is set to 1 again as at the top of
        ' Cls.
        FrameFinal.Visible = False
        EntMode = 1

        ' The bullion boxes pass the bill date without its time, the fixed argument 100 and the
        ' metal letter G or S to bullion. As with the jewel rates, a non-numeric result shows as
        ' 0.00.
        TxtGoldBullion.Text = Format(Val(bullion(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), 100, "G")), "0.00")
        TxtSilverBullion.Text = Format(Val(bullion(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), 100, "S")), "0.00")
        ' The jewel rates are looked up again with the same date and codes as at the start, after
        ' calc1 and the clearing. These are the values the boxes hold when Cls finishes.
        TxtGoldRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGGOLDRATECODE", "ParamDouble")), "SRate")), "0.00")
        TxtSilverRate.Text = Format(Val(bullionJewel(CDate(Format(DtpBillDate.Value, "dd/MMM/yyyy")), Val(SKPARAMCONTROL("SAVINGSILVERRATECODE", "ParamDouble")), "SRate")), "0.00")

        ' LstSales and LstPurchase end with the same 89 columns at the same positions. Rno through
        ' Metal, at 0–42, follow the order of MsfSA's hidden columns 0–42, except that 10 and 11
        ' hold names where the grid holds codes. Zero-width SalesCode and STaxCode sit at 60 and
        ' 61, six unnamed zero-width columns fill 79–84, and DISC, SALAMT, SALTAX and TOTAL are at
        ' 85–88.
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


        ' This second build replaces the earlier LstStone layout, because Clear drops its columns.
        ' Positions 3 and 4 now hold StProName and StSubName instead of codes. ProCode and SubCode
        ' move to zero-width columns 19 and 20, and the list ends at 21 columns.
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

        ' LstPurchase matches LstSales column for column, including the zero-width codes and the
        ' six blank columns. The only difference is the header DeaTagID at 62.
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

        ' LstPurStone uses the same 21-column layout as the final LstStone, so purchase and sales
        ' stone rows share column positions.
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

    End Sub
End Class
