' Handles the other-issue screen's main work. It loads a chosen issue line back into the entry
' fields with its stones, copies a sales-return line and its stones from an earlier bill into the
' MsfSR grid and LstPurStone, and checks the staff and cash counter keys. It also saves LstSales
' and LstStone as one numbered issue inside a single transaction, deletes a saved issue and moves
' focus through the payment fields. The routines share form-level state (IntLineSet, StoneLine,
' SalesCode, STaxCode, CategoryCode, cuscode and the rate and charge values). A grid line and its
' stones stay linked through IntLineSet: it is written to grid columns 13 and 76 and compared with
' stone sub-item 13. The save needs at least one LstSales line and a logged-in user, and the
' delete needs a row chosen in the visible Show list.
Imports System.Data.SqlClient
' The other issue's routines and handlers that its code calls: FillValidate (as the sales bill has
' it), FillSR (as the order delivery has it), TxtStaffName_KeyDown (as the order delivery has it),
' and, as their callers use them, the cash counter and estimate-number keys, the AEJ12 text slip
' and the save.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    ' A line of the slip file SupSalPrint.txt that ViewShow reads back.
    Dim VouNo As String

    ''' <summary>
    ''' Moves the current MsfSA row into the entry fields and its stones into LstSt. It then looks
    ''' up the product chain, rate, wastage, making and hallmark charges, works out the amount, tax
    ''' and total for the transaction type, and ends by calling FillSA.
    ''' </summary>
    Private Sub FillValidate()
        ' The loop index is declared outside the loop so the jump to the label just above the For
        ' can restart the scan with the same variable.
        Dim Lstval As Integer
5:
        ' When a stone matches, it is copied to LstSt, removed from LstStone, and control jumps
        ' back to the label before this loop, which restarts the scan at index 0. The restart is
        ' needed because the For's upper bound was fixed on entry and the removal shifts every
        ' later index down by one.
        For Lstval = 0 To LstStone.Items.Count - 1
            Dim J As Boolean = False
            ' The current row is read again on each pass, so the match always compares against the
            ' line being loaded.
            Dim m As Integer = MsfSA.Row
            ' A stone belongs to the line when Val of its sub-item 13 equals Val of grid column 76
            ' (the line set). Both sides go through Val, so a blank on each side counts as 0 and
            ' matches.
            If Val(LstStone.Items(Lstval).SubItems(13).Text) = Val(MsfSA(m, 76) & "") Then
8:              LstSt.Items.Add(LstSt.Items.Count + 1)
9:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(Lstval).SubItems(1).Text)
10:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(Lstval).SubItems(2).Text)
11:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(Lstval).SubItems(3).Text)
12:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(Lstval).SubItems(4).Text)
13:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(Lstval).SubItems(5).Text)
14:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(Lstval).SubItems(6).Text)
15:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(Lstval).SubItems(7).Text)
16:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(Lstval).SubItems(8).Text)
17:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(Lstval).SubItems(9).Text)
18:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(Lstval).SubItems(10).Text)
19:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(Lstval).SubItems(11).Text)
20:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(Lstval).SubItems(12).Text)
21:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
22:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(Lstval).SubItems(14).Text)
23:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(Lstval).SubItems(15).Text)
24:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(Lstval).SubItems(16).Text)
25:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(Lstval).SubItems(17).Text)
26:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(Lstval).SubItems(18).Text)
27:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(Lstval).SubItems(21).Text)
28:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(Lstval).SubItems(22).Text)
29:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(Lstval).SubItems(23).Text)
30:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(Lstval).SubItems(24).Text)
31:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
32:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
33:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(Lstval).SubItems(27).Text)
34:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(Lstval).SubItems(28).Text)
35:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(Lstval).SubItems(29).Text)
36:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(Lstval).SubItems(30).Text)
37:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(Lstval).SubItems(31).Text)
38:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(Lstval).SubItems(32).Text)
39:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(Lstval).SubItems(33).Text)
40:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(Lstval).SubItems(34).Text)
41:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(Lstval).SubItems(35).Text)
42:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(Lstval).SubItems(36).Text)
43:              LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(Lstval).SubItems(37).Text)
44:              LstStone.Items.RemoveAt(Lstval)
45:              GoTo 5
46:          End If
        Next
48:      TxtTagNo.Text = Trim(MsfSA.Item(MsfSA.Row, 1) & "")
49:      TxtGrsWt.Text = Trim(MsfSA.Item(MsfSA.Row, 3) & "")
50:      TxtLessWt.Text = Trim(MsfSA.Item(MsfSA.Row, 4) & "")
51:      TxtNetWt.Text = Trim(MsfSA.Item(MsfSA.Row, 5) & "")
52:      TxtPcs.Text = Trim(MsfSA.Item(MsfSA.Row, 6) & "")
53:      Wastage = Val(MsfSA.Item(MsfSA.Row, 7) & "")
54:      Mc = Val(MsfSA.Item(MsfSA.Row, 8) & "")
55:      HM = Val(MsfSA.Item(MsfSA.Row, 9) & "")

57:      CboProName.Text = Trim(MsfSA.Item(MsfSA.Row, 10) & "")
58:      CboSubProName.Text = Trim(MsfSA.Item(MsfSA.Row, 11) & "")
59:      CounterCode = Val(MsfSA.Item(MsfSA.Row, 12) & "")
60:      StoneLine = Val(MsfSA.Item(MsfSA.Row, 13) & "")
        ' Column 14 holds the per-piece rate id that FillSR writes formatted to two decimals. It
        ' is multiplied by the piece count in the amount formulas further down.
        TxtRateId.Text = Val(MsfSA(MsfSA.Row, 14))
61:      TxtSalManCodeS.Text = Trim(MsfSA.Item(MsfSA.Row, 16) & "")
62:      CboSize = conset.SKFillCombo1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=@SizeCode", MainCon, "", 1, "@SizeCode", Val(MsfSA.Item(MsfSA.Row, 17) & ""))
63:      If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
64:      TxtMCfix.Text = Val(MsfSA.Item(MsfSA.Row, 18) & "")
65:      TxtMCgm.Text = Val(MsfSA.Item(MsfSA.Row, 19) & "")
66:      TxtMCpcs.Text = Val(MsfSA.Item(MsfSA.Row, 20) & "")
67:      TxtMCper.Text = Val(MsfSA.Item(MsfSA.Row, 21) & "")
68:      TxtHMfix.Text = Val(MsfSA.Item(MsfSA.Row, 22) & "")
69:      TxtHMgm.Text = Val(MsfSA.Item(MsfSA.Row, 23) & "")
70:      TxtHMpcs.Text = Val(MsfSA.Item(MsfSA.Row, 24) & "")
71:      TxtHMper.Text = Val(MsfSA.Item(MsfSA.Row, 25) & "")
72:      TxtWasFix.Text = Val(MsfSA.Item(MsfSA.Row, 26) & "")
73:      TxtWasgm.Text = Val(MsfSA.Item(MsfSA.Row, 27) & "")
74:      TxtWasPcs.Text = Val(MsfSA.Item(MsfSA.Row, 28) & "")
75:      TxtWasPer.Text = Val(MsfSA.Item(MsfSA.Row, 29) & "")
76:      TxtTotStWt.Text = Val(MsfSA.Item(MsfSA.Row, 30) & "")
77:      TxtTotDiaWt.Text = Val(MsfSA.Item(MsfSA.Row, 31) & "")

79:      TxtRate.Text = Val(MsfSA.Item(MsfSA.Row, 34) & "")
80:      CategoryCode = Trim(MsfSA.Item(MsfSA.Row, 35) & "")
81:      TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 36) & "")

83:      Tax = Val(MsfSA.Item(MsfSA.Row, 37) & "")
84:      TxtTax.Text = Val(MsfSA.Item(MsfSA.Row, 38) & "")
85:      TxtTotal.Text = Val(MsfSA.Item(MsfSA.Row, 39) & "")
        ' The gold and silver rates are replaced only when the stored value is above zero, so a
        ' zero in the grid leaves the rates already on screen.
        If Val(MsfSA.Item(MsfSA.Row, 40)) > 0 Then TxtGoldRate.Text = Val(MsfSA.Item(MsfSA.Row, 40))
        If Val(MsfSA.Item(MsfSA.Row, 41)) > 0 Then TxtSilverRate.Text = Val(MsfSA.Item(MsfSA.Row, 41) & "")
        ' Columns 43 and 44 carry the stone and diamond tax. They are added to the line tax and,
        ' depending on the case, added to or taken from the amount in the formulas below.
        TxtStnTax.Text = Val(MsfSA.Item(MsfSA.Row, 43) & "")
        TxtDiaTax.Text = Val(MsfSA.Item(MsfSA.Row, 44) & "")

        ' This purity is overwritten later by the StockType purity when the product lookup
        ' succeeds.
        TxtPurity.Text = Val(MsfSA.Item(MsfSA.Row, 47) & "")

        ' Columns 49 to 54 hold the diamond and stone weights in total, carat and gram forms, in
        ' the order FillSR fills them.
        TxtTotDiaWtTot.Text = Val(MsfSA.Item(MsfSA.Row, 49) & "")
        TxtTotDiaWtCt.Text = Val(MsfSA.Item(MsfSA.Row, 50) & "")
        TxtTotDiaWtGm.Text = Val(MsfSA.Item(MsfSA.Row, 51) & "")

        TxtTotStWtTot.Text = Val(MsfSA.Item(MsfSA.Row, 52) & "")
        TxtTotStWtCt.Text = Val(MsfSA.Item(MsfSA.Row, 53) & "")
        TxtTotStWtGm.Text = Val(MsfSA.Item(MsfSA.Row, 54) & "")

96:      SalesCode = Val(MsfSA.Item(MsfSA.Row, 56) & "")
97:      STaxCode = Val(MsfSA.Item(MsfSA.Row, 57) & "")
98:      TxtDealerTagID.Text = Trim(MsfSA.Item(MsfSA.Row, 58) & "")

        ' Columns 60 to 69 are the tag's own figures, kept apart from the entered weights and
        ' amounts.
        TxtTagPcs.Text = Val(MsfSA.Item(MsfSA.Row, 60) & "")
        TxtTagGrsWt.Text = Val(MsfSA.Item(MsfSA.Row, 61) & "")
        TxtTagNetWt.Text = Val(MsfSA.Item(MsfSA.Row, 62) & "")

        TxtTagRateId.Text = Val(MsfSA.Item(MsfSA.Row, 63) & "")
        TxtTagDiaWt.Text = Val(MsfSA.Item(MsfSA.Row, 64) & "")
        TxtTagDiaAmt.Text = Val(MsfSA.Item(MsfSA.Row, 65) & "")
        TxtTagStWt.Text = Val(MsfSA.Item(MsfSA.Row, 66) & "")
        TxtTagStAmt.Text = Val(MsfSA.Item(MsfSA.Row, 67) & "")

        TxtTagDiaPcs.Text = Val(MsfSA.Item(MsfSA.Row, 68) & "")
        TxtTagStPcs.Text = Val(MsfSA.Item(MsfSA.Row, 69) & "")

        ' Columns 70 to 74 carry diamond and stone pieces, maker, tag number and certificate, in
        ' FillSR's column order.
        TxtDiamondPcs.Text = Val(MsfSA.Item(MsfSA.Row, 70) & "")
        TxtStonePcs.Text = Val(MsfSA.Item(MsfSA.Row, 71) & "")
        TxtMaker.Text = Val(MsfSA.Item(MsfSA.Row, 72) & "")
        Tag_No = Val(MsfSA.Item(MsfSA.Row, 73) & "")
        Certificate = Trim(MsfSA.Item(MsfSA.Row, 74) & "")

        ' PC first takes column 75 and is replaced further down by column 106.
        PC = Val(MsfSA.Item(MsfSA.Row, 75) & "")
        ' The purchase-cost flag is upper-cased so comparisons against it need no further case
        ' handling.
        PurCostPRG = UCase(Trim(MsfSA.Item(MsfSA.Row, 105) & ""))

        ' From here on PC holds column 106, the value FillSR fills from the sales row's PurRate.
        PC = Val(MsfSA.Item(MsfSA.Row, 106) & "")
        ' Columns 107 to 120 are the purchase-side purity, rate, wastage, making and hallmark
        ' components, each in percent, gram, fix and piece form.
        PPurity = Val(MsfSA.Item(MsfSA.Row, 107) & "")
        PRate = Val(MsfSA.Item(MsfSA.Row, 108) & "")
        PWasPer = Val(MsfSA.Item(MsfSA.Row, 109) & "")
        PWasGm = Val(MsfSA.Item(MsfSA.Row, 110) & "")
        PWasFix = Val(MsfSA.Item(MsfSA.Row, 111) & "")
        PWasPcs = Val(MsfSA.Item(MsfSA.Row, 112) & "")
        PMCPer = Val(MsfSA.Item(MsfSA.Row, 113) & "")
        PMCGm = Val(MsfSA.Item(MsfSA.Row, 114) & "")
        PMCFix = Val(MsfSA.Item(MsfSA.Row, 115) & "")
        PMCPcs = Val(MsfSA.Item(MsfSA.Row, 116) & "")
        PHMPer = Val(MsfSA.Item(MsfSA.Row, 117) & "")
        PHMGm = Val(MsfSA.Item(MsfSA.Row, 118) & "")
        PHMFix = Val(MsfSA.Item(MsfSA.Row, 119) & "")
        PHMPcs = Val(MsfSA.Item(MsfSA.Row, 120) & "")

        ' IntLineSet takes this line's set number only now. The stones copied at the top were
        ' tagged with the value it held before this point.
        IntLineSet = Val(MsfSA.Item(MsfSA.Row, 76) & "")

        ' Columns 81 to 94 are raw Val copies written by FillSR. They replace the pieces, weights,
        ' rate and amount read from the formatted columns above, so the raw values are the ones
        ' used in the sums.
        TxtPcs.Text = Val(MsfSA.Item(MsfSA.Row, 81) & "")
        TxtGrsWt.Text = Val(MsfSA.Item(MsfSA.Row, 82) & "")
        TxtLessWt.Text = Val(MsfSA.Item(MsfSA.Row, 83) & "")
        TxtNetWt.Text = Val(MsfSA.Item(MsfSA.Row, 84) & "")
        TxtTotStAmt.Text = Val(MsfSA.Item(MsfSA.Row, 86) & "")
        TxtHM.Text = Val(MsfSA.Item(MsfSA.Row, 87) & "")
        TxtRate.Text = Val(MsfSA.Item(MsfSA.Row, 89) & "")
        TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 90) & "")
        ' TxtSalAmt ends with column 92. FillSR writes the bill Amount to both 90 and 92, so the
        ' two agree for a sales-return line.
        TxtSalAmt.Text = Val(MsfSA.Item(MsfSA.Row, 92) & "")
        TxtTax.Text = Val(MsfSA.Item(MsfSA.Row, 93) & "")
        TxtTotal.Text = Val(MsfSA.Item(MsfSA.Row, 94) & "")

        ' The derived codes are cleared before the lookups. If the sub-product has no row, or a
        ' column comes back null, the zero or empty value is left behind instead of the previous
        ' line's value.
        Metal_code = 0
        MetalCode = ""
        StockTypeCode = 0
        ProCode = 0
        Purity = 0
        CategoryCode = ""

        ' The sub-product code is the text after the backtick in the combo text, which holds the
        ' name, padding and then a backtick and the code. For example, "CHAIN" followed by spaces
        ' and then "`42" gives Mid from the character after the backtick, "42", so Val gives 42.
        ' With no backtick, InStr returns 0 and Val reads the whole text, which gives 0 when it
        ' starts with a letter.
        RsCategory = SKReader("select top 1 Procode from SubProduct D with (nolock) where subcode =@SubCode", MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))

        ' Only the first row is read, and ProCode stays 0 when the sub-product code matches
        ' nothing.
        If RsCategory.Read = True Then
            ProCode = Val(RsCategory("Procode") & "")
        End If
        ' The reader is closed here because RsCategory is assigned a new reader on the same
        ' connection a few lines down.
        RsCategory.Close()

        ' FillWastate runs after ProCode is known and before the rate and wastage are worked out.
        FillWastate()

        Dim StrSql As String = ""
        ' A single row for the sub-product walks SubProduct to Product to ProductGroup to
        ' StockGroup to StockType to Metal, each step a top-1 lookup by key. It returns the stock
        ' type, both metal codes, purity, category, the category's tax and the ProCode. Any broken
        ' link in the chain gives null for the columns that depend on it.
        StrSql = "Select (Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode,"
        StrSql = StrSql & "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode,"
        StrSql = StrSql & "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code,"
        StrSql = StrSql & "(select top 1 Purity from StockType with (nolock) where StockTypeCode="
        StrSql = StrSql & "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode="
        StrSql = StrSql & "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode="
        StrSql = StrSql & "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,"
        StrSql = StrSql & "(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
        StrSql = StrSql & " from SubProduct D with (nolock) where subcode =@SubCode"
        ' The same sub-product code as the first lookup is parsed from the combo again.
        RsCategory = SKReader(StrSql, MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))

        If RsCategory.Read = True Then
            ' Each value is taken only when it is not DBNull, so a null keeps the cleared value
            ' set above.
            If RsCategory("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory("metalcode")
            If RsCategory("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory("metal_code") & "")
            If RsCategory("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory("StockTypeCode") & "")
            If RsCategory("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory("ProCode") & "")
            If RsCategory("purity") IsNot DBNull.Value Then Purity = RsCategory("Purity")
            If RsCategory("Tax") IsNot DBNull.Value Then Tax = RsCategory("Tax")
            If RsCategory("Category") IsNot DBNull.Value Then CategoryCode = RsCategory("Category")
            ' For the first group of company codes, the rate is the SRate that bullionJewel
            ' returns for the bill date and the line's stock type, formatted to two decimals.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
            ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                ' For the second group, products 1 and 25 take the rate of stock type 26 instead
                ' of their own stock type.
                If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                Else
                    TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If
            Else
                ' Every other company code uses the stock type's own SRate for the bill date.
                TxtRate.Text = Format(Val(bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
            End If

            ' A zero rate stops the routine, except when the metal code is "O". On that exit the
            ' wastage, charges, amounts and the FillSA write-back are all skipped, and the fields
            ' keep what was read from the grid.
            If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                MsgBox("Invalid Rate Master")
                Exit Sub
            End If

            ' A flat PlusRate is added when it is set. Only when it is zero does the PlusRatePer
            ' percentage apply: a rate of 5000 with PlusRatePer 2 becomes 5000 + 5000 × 0.02 =
            ' 5100.00.
            If Val(PlusRate & "") <> 0 Then
                TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate & ""), "0.00")
            ElseIf Val(PlusRatePer & "") <> 0 Then
335:              TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * (Val(PlusRatePer & "") / 100)), "0.00")
            End If
            ' The purity on screen becomes the StockType purity of this product chain.
            TxtPurity.Text = Purity
        Else
            ' With no SubProduct row the rate is blanked, so every rate-based term below becomes 0
            ' through Val.
            TxtRate.Text = ""
        End If
        ' Wastage is worked out by the first non-zero mode: percent, then fix, then per gram, then
        ' per piece. Percent and per gram use gross weight when ChkSalWasGrsWt is ticked and net
        ' weight otherwise.
        If Val(TxtWasPer.Text) <> 0 Then
            ' For example, a net weight of 10.000 with 8 percent and the box unticked gives 10 × 8
            ' / 100 = 0.800.
            If ChkSalWasGrsWt.Checked = True Then
                Wastage = Format(Val(Format(Val((Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            Else
                Wastage = Format(Val(Format(Val((Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
            End If
        ElseIf Val(TxtWasFix.Text) <> 0 Then
            ' A fixed wastage is taken as given, rounded to three decimals.
            Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
        ElseIf Val(TxtWasgm.Text) <> 0 Then
            If ChkSalWasGrsWt.Checked = True Then
                ' Per-gram wastage is the weight times the per-gram figure. For example, 10.000 g
                ' at 0.050 gives 0.500.
                Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            Else
                Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
            End If
        Else
            ' The piece mode is the fallback. With all four wastage fields at zero it yields
            ' 0.000, so such a line carries no wastage.
            Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
        End If
        ' The worked wastage is shown and also copied to the check field.
        TxtWasVal.Text = Wastage
        TxtWasValCheck.Text = Wastage

368:      TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)

        ' The wastage mode shown in CboWas, and the one input left visible, follow a different
        ' order from the calculation: fix, then pieces, then percent, then gram.
        If Val(TxtWasFix.Text) > 0 Then
            CboWas.Text = "FIX"
            TxtWasFix.Visible = True
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = False
        ElseIf Val(TxtWasPcs.Text) > 0 Then
            CboWas.Text = "PCS"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = True
            TxtWasgm.Visible = False
            TxtWasPer.Visible = False
        ElseIf Val(TxtWasPer.Text) > 0 Then
            CboWas.Text = "%"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = True
        ElseIf Val(TxtWasgm.Text) > 0 Then
            CboWas.Text = "GM"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = True
            TxtWasPer.Visible = False
        Else
            ' When no wastage input is above zero, the percent input is shown.
            CboWas.Text = "%"
            TxtWasFix.Visible = False
            TxtWasPcs.Visible = False
            TxtWasgm.Visible = False
            TxtWasPer.Visible = True
        End If
        ' Making charge follows the same choice order as wastage. In percent mode it is the value
        ' of that share of the net weight at the rate, rounded to a whole number. For example, net
        ' 10 at 12 percent and rate 5000 gives 1.2 × 5000 = 6000.
        If Val(TxtMCper.Text) <> 0 Then
            Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100) * Val(TxtRate.Text)), "0")
        ElseIf Val(TxtMCfix.Text) <> 0 Then
            ' A fixed making charge is used as is, rounded to a whole number.
            Mc = Format(Val(TxtMCfix.Text), "0")
        ElseIf Val(TxtMCgm.Text) <> 0 Then
            ' Per-gram making charge is net weight times the per-gram amount. For example, 10 ×
            ' 250 = 2500.
            Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")

        Else
            ' Per-piece is the fallback, and it gives 0 when the piece figures are zero.
            Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
        End If
        ' The check field keeps the worked making charge so it can be compared against what the
        ' screen holds later.
        TxtMCValCheck.Text = Mc

        ' The making-charge combo and its visible input are chosen in the order fix, pieces,
        ' percent, gram, with percent as the default.
        If Val(TxtMCfix.Text) > 0 Then
            CboMC.Text = "FIX"
            TxtMCfix.Visible = True
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = False
        ElseIf Val(TxtMCpcs.Text) > 0 Then
            CboMC.Text = "PCS"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = True
            TxtMCgm.Visible = False
            TxtMCper.Visible = False
        ElseIf Val(TxtMCper.Text) > 0 Then
            CboMC.Text = "%"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = True
        ElseIf Val(TxtMCgm.Text) > 0 Then
            CboMC.Text = "GM"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = True
            TxtMCper.Visible = False
        Else
            CboMC.Text = "%"
            TxtMCfix.Visible = False
            TxtMCpcs.Visible = False
            TxtMCgm.Visible = False
            TxtMCper.Visible = True
        End If
        ' Hallmark charge uses the same four modes and the same percent-of-value rule as the
        ' making charge. Each result is rounded to a whole number.
        If Val(TxtHMper.Text) <> 0 Then
            HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100) * Val(TxtRate.Text)), "0")
        ElseIf Val(TxtHMfix.Text) <> 0 Then
            HM = Format(Val(TxtHMfix.Text), "0")
        ElseIf Val(TxtHMgm.Text) <> 0 Then
            HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
        Else
            HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
        End If
        ' The worked hallmark charge is kept in its check field.
        TxtHMValCheck.Text = HM

        ' The hallmark combo and visible input follow the same display order as wastage and making
        ' charge.
        If Val(TxtHMfix.Text) > 0 Then
            CboHm.Text = "FIX"
            TxtHMfix.Visible = True
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = False
        ElseIf Val(TxtHMpcs.Text) > 0 Then
            CboHm.Text = "PCS"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = True
            TxtHMgm.Visible = False
            TxtHMper.Visible = False
        ElseIf Val(TxtHMper.Text) > 0 Then
            CboHm.Text = "%"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = True
        ElseIf Val(TxtHMgm.Text) > 0 Then
            CboHm.Text = "GM"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = True
            TxtHMper.Visible = False
        Else
            CboHm.Text = "%"
            TxtHMfix.Visible = False
            TxtHMpcs.Visible = False
            TxtHMgm.Visible = False
            TxtHMper.Visible = True
        End If
        ' Calc runs before the amount is set, so the assignments below decide the amount, tax and
        ' total that FillSA stores.
        Calc()

        ' Purchase and exchange take the wastage off the metal weight, and the total is the amount
        ' less tax.
        If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
            ' For example, net 10, wastage 0.5 and rate 5000 give 9.5 × 5000 = 47500, plus
            ' hallmark, making, other amount and pieces × rate id.
            TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
            ' Tax is the category percentage of the first amount, rounded to one decimal, plus the
            ' diamond and stone taxes. For example, 47500 at 3 percent gives 1425.0.
            TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")

            ' The amount is then worked out again with the diamond and stone amounts added, each
            ' together with its tax. With no stones or extras it stays 47500.00.
            TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
            ' The total is the amount less the tax. In the example, 47500 − 1425 = 46075.00.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
        Else
            ' For every other transaction type, both the listed company group and all other
            ' companies run the same pair of formulas, chosen by StrRateMode.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                ' In rate mode the metal value is left out. Only hallmark, making, other amount
                ' and pieces × rate id make up the base, and the tax is taken on that base.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    ' The amount is then rebuilt with the diamond and stone amounts added, each
                    ' net of its own tax.
                    TxtSalAmt.Text = Format(Val(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                Else
                    ' Otherwise the wastage is added to the net weight. For example, net 10 and
                    ' wastage 0.8 at rate 5000 give 10.8 × 5000 = 54000, and at 3 percent tax that
                    ' is 1620.0.
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                End If
            Else
                ' This is the same rate-mode case as above, for company codes outside the listed
                ' group.
                If StrRateMode = True Then
                    TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                Else
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                    TxtTax.Text = Format(Val(Format(Val(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100), "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                    TxtSalAmt.Text = Format(Val(Val(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text))), "0.00")
                End If
            End If
            ' For these types the total is the amount plus the tax. In the example above, 54000 +
            ' 1620 = 55620.00.
            TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
        End If

        ' A zero tax is shown as an empty field rather than 0.
        If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
        ' FillSA is called last so the grid receives the fields and values worked out above.
        FillSA()
    End Sub

    Private Sub FillSR()
        ' The line set number moves on before anything is checked. A message and early exit
        ' further down still leave it raised by one.
        IntLineSet = IntLineSet + 1
        Dim str As String = ""
        Dim str1 As String = ""
        Dim strBillNo As String = ""
        Dim strBillDate As String = ""
        Dim dblSRefNo As Double = 0
        Dim iStoneLine As Integer = 0
        Dim MRd As SqlDataReader
        Dim I As Integer
        Dim ros As SqlDataReader

        ' The sales row is joined to the short name of its salesman from the main database's
        ' Operator table. A missing salesman is looked up as code 0.
        str = "Select (Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(D.SalesMan,0)) OperShName,* from Sales D where Rno=@Rno"
        ' The Rno comes from the row chosen in MsfSRDetails, and the read goes through the
        ' transaction connection.
        MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
        If MRd.Read Then
            ' Bill number, date, RefNo and StoneLine are kept to find the bill's stones after the
            ' line is added.
            strBillNo = MRd("BillNo") & ""
            strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
            dblSRefNo = MRd("RefNo") & ""
            iStoneLine = MRd("StoneLine") & ""

            ' The product comes from the ProCode of the sales row's sub-product. With no match the
            ' routine stops before any grid row is added.
            CboProName = SKFillCombo1(CboProName, "Select ProName Name,ProCode Code from Product with (nolock) where ProCode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=@SubCode)", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            ' The first and only item becomes the combo text, which keeps the name-backtick-code
            ' form parsed further down.
            If CboProName.Items.Count > 0 Then
                CboProName.Text = CboProName.Items(0)
            Else
                MsgBox("Invalid Product Name")
                Exit Sub
            End If

            ' The sub-product combo is filled the same way, and a missing sub-product also stops
            ' the routine.
            CboSubProName = SKFillCombo1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where SubCode=@SubCode", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            If CboSubProName.Items.Count > 0 Then
                CboSubProName.Text = CboSubProName.Items(0)
            Else
                MsgBox("Invalid Product Names")
                Exit Sub
            End If

            ' StoneLine is counted up once for each returned line that gets past the product
            ' checks.
            StoneLine = StoneLine + 1
            ' Both account codes are cleared, so the checks below fail unless the category
            ' supplies them.
            SalesCode = 0
            STaxCode = 0
            ' The category row of the product is found through Product.Category.
            str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=@ProCode)"
            ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            If ros.Read Then
                ' The transaction type is set to SALES RETURN just before the chain of checks. As
                ' a result, the SALES RETURN branch supplies SalReturnCode and SalRetTaxCode as
                ' the account codes.
                CboTransactionType.Text = "SALES RETURN"
                If Trim(CboTransactionType.Text) = "SALES" Then
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "PURCHASE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "SALES RETURN" Then
                    If Not ros("SalReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalReturnCode") & "")
                    End If
                    If Not ros("SalRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "DEALER RETURN" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "BRANCH ISSUE" Then
                    If Not ros("OutWardCode") Is DBNull.Value Then
                        SalesCode = Val(ros("OutWardCode") & "")
                    End If
                    If Not ros("OutWardTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("OutWardTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "MELTING" Then
                    If Not ros("PurReturnCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurReturnCode") & "")
                    End If
                    If Not ros("PurRetTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurRetTaxCode") & "")
                    End If
                ElseIf Trim(CboTransactionType.Text) = "EXCHANGE" Then
                    If Not ros("PurchaseCode") Is DBNull.Value Then
                        SalesCode = Val(ros("PurchaseCode") & "")
                    End If
                    If Not ros("PurTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("PurTaxCode") & "")
                    End If
                Else
                    If Not ros("SalesCode") Is DBNull.Value Then
                        SalesCode = Val(ros("SalesCode") & "")
                    End If
                    If Not ros("SalTaxCode") Is DBNull.Value Then
                        STaxCode = Val(ros("SalTaxCode") & "")
                    End If
                End If
                ' CategoryCode comes from the category row. It is not reset before the lookup, so
                ' it is only refreshed when a row is read.
                CategoryCode = Trim(ros("CategoryCode") & "")
            End If
            ' A missing category, sales account or tax account each stops the routine with its own
            ' message, before the grid row is added.
            If Trim(CategoryCode) = "" Then
                MsgBox("Invalid Category")
                Exit Sub
            End If
            If Val(SalesCode) = 0 Then
                MsgBox("Invalid Sales Ac in Category")
                Exit Sub
            End If
            If Val(STaxCode) = 0 Then
                MsgBox("Invalid SalesTax Ac in Category")
                Exit Sub
            End If
            ' Column numbers here match the ones FillValidate reads back. For example, 13 and 76
            ' hold the line set, 81 to 94 the raw values and 105 to 120 the purchase-side figures.
            With MsfSR
                ' A row is added at the end and made current, so every .Row below writes into the
                ' new row.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(MRd("TagID") & "")
                .Item(.Row, 2) = Trim(MRd("Home") & "")
                ' A zero is stored as a bare 0, and any other weight is formatted to three
                ' decimals. Pieces stay an unformatted number.
                .Item(.Row, 3) = IIf(Val(MRd("Weight") & "") = 0, 0, Format(Val(MRd("Weight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(MRd("LessWeight") & "") = 0, 0, Format(Val(MRd("LessWeight") & ""), "0.000"))
                .Item(.Row, 5) = IIf(Val(MRd("NetWeight") & "") = 0, 0, Format(Val(MRd("NetWeight") & ""), "0.000"))
                .Item(.Row, 6) = IIf(Val(MRd("Pieces") & "") = 0, 0, Val(MRd("Pieces") & ""))
                .Item(.Row, 7) = IIf(Val(MRd("Wastage") & "") = 0, 0, Format(Val(MRd("Wastage") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(MRd("makcharge") & "") = 0, 0, Format(Val(MRd("makcharge") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(MRd("HM") & "") = 0, 0, Format(Val(MRd("HM") & ""), "0.00"))
                .Item(.Row, 10) = Trim(CboProName.Text)

                ' The raw Val copies of pieces, weights, stone amount, hallmark, rate, amount, tax
                ' and total are what FillValidate uses in preference to the formatted columns.
                .Item(.Row, 81) = Val(MRd("Pieces") & "")
                .Item(.Row, 82) = Val(MRd("Weight") & "")
                .Item(.Row, 83) = Val(MRd("LessWeight") & "")
                .Item(.Row, 84) = Val(MRd("NetWeight") & "")
                .Item(.Row, 86) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 87) = Val(MRd("HM") & "")
                .Item(.Row, 88) = ""
                .Item(.Row, 89) = Val(MRd("Rate") & "")
                .Item(.Row, 90) = Val(MRd("Amount") & "")
                .Item(.Row, 91) = ""
                .Item(.Row, 92) = Val(MRd("Amount") & "")
                .Item(.Row, 93) = Val(MRd("Tax") & "")
                .Item(.Row, 94) = Val(MRd("Total") & "")

                .Item(.Row, 11) = Trim(CboSubProName.Text)
                .Item(.Row, 12) = Val(MRd("Counter") & "")
                ' The line set goes into column 13 here and again into column 76 below.
                ' FillValidate matches stones against column 76.
                .Item(.Row, 13) = IntLineSet
                .Item(.Row, 14) = Format(Val(MRd("RateID") & ""), "0.00")
                .Item(.Row, 15) = Val(MRd("TagType") & "")
                .Item(.Row, 16) = Val(MRd("SalesMan") & "")
                .Item(.Row, 17) = Val(MRd("SizeCode") & "")


                ' Columns 18 to 29 hold the making, hallmark and wastage inputs in fix, gram,
                ' piece and percent form, in the order FillValidate reads them.
                .Item(.Row, 18) = Val(MRd("MCfix") & "")
                .Item(.Row, 19) = Val(MRd("MCgm") & "")
                .Item(.Row, 20) = Val(MRd("MCpcs") & "")
                .Item(.Row, 21) = Val(MRd("MCper") & "")
                .Item(.Row, 22) = Val(MRd("HMfix") & "")
                .Item(.Row, 23) = Val(MRd("HMgm") & "")
                .Item(.Row, 24) = Val(MRd("HMpcs") & "")
                .Item(.Row, 25) = Val(MRd("HMper") & "")
                .Item(.Row, 26) = Val(MRd("WasFix") & "")
                .Item(.Row, 27) = Val(MRd("Wasgm") & "")
                .Item(.Row, 28) = Val(MRd("WasPcs") & "")
                .Item(.Row, 29) = Val(MRd("WasPer") & "")

                .Item(.Row, 30) = Val(MRd("StoneWt") & "") 'STUDDED
                .Item(.Row, 31) = Val(MRd("DiamondWt") & "")
                .Item(.Row, 32) = Val(MRd("StoneAmt") & "")
                .Item(.Row, 33) = Val(MRd("DiamondAmt") & "")
                .Item(.Row, 34) = Val(MRd("Rate") & "")
                .Item(.Row, 35) = Trim(CategoryCode)
                .Item(.Row, 36) = Val(MRd("Amount") & "")
                .Item(.Row, 37) = Val(MRd("TaxPer") & "")
                .Item(.Row, 38) = Val(MRd("Tax") & "")
                .Item(.Row, 39) = Val(MRd("Total") & "")
                .Item(.Row, 40) = Format(Val(MRd("GRate") & ""), "0.00")
                .Item(.Row, 41) = Format(Val(MRd("SRate") & ""), "0.00")

                ' The product's metal goes into column 42 upper-cased, or "T" when it is null.
                ' With no product row, column 42 is left as it was.
                str = "Select * from Product with (nolock) where Procode=@ProCode"
                ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                If ros.Read Then
                    If Not ros("Metal") Is DBNull.Value Then .Item(.Row, 42) = UCase(Trim(ros("Metal"))) Else .Item(.Row, 42) = "T"
                End If

                .Item(.Row, 43) = Format(Val(MRd("StoneTax") & ""), "0.00")
                .Item(.Row, 44) = Format(Val(MRd("DiamondTax") & ""), "0.00")
                ' Columns 45 and 46 mark the row as a sales return, with "SR" and "R".
                .Item(.Row, 45) = "SR"
                .Item(.Row, 46) = "R"
                .Item(.Row, 47) = Val(MRd("Purity") & "")
                .Item(.Row, 48) = Val(MRd("PureWeight") & "")
                .Item(.Row, 49) = Val(MRd("DiaWt") & "")
                .Item(.Row, 50) = Val(MRd("DiaWtCt") & "")
                .Item(.Row, 51) = Val(MRd("DiaWtGm") & "")
                .Item(.Row, 52) = Val(MRd("StnWt") & "")
                .Item(.Row, 53) = Val(MRd("StnWtCt") & "")
                .Item(.Row, 54) = Val(MRd("StnWtGm") & "")

                ' The open/close set flag is stored upper-cased.
                .Item(.Row, 55) = UCase(Trim(MRd("OpenCloseSet") & ""))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(MRd("DealerTagID") & "")
                ' The reference text uses SerNo when it is non-zero and RecIssNo otherwise. For
                ' example, SerNo 0 and RecIssNo 125 give "BillNo : 125, Date : " followed by the
                ' bill date.
                .Item(.Row, 59) = "BillNo : " & IIf(Val(MRd("SerNo") & "") = 0, Trim(MRd("RecIssNo") & ""), Trim(MRd("SerNo") & "")) & ", Date : " & Format(MRd("RDate"), "dd/MMM/yyyy")

                .Item(.Row, 70) = Val(MRd("DiamondPcs") & "")
                .Item(.Row, 71) = Val(MRd("StonePcs") & "")
                .Item(.Row, 72) = Val(MRd("Maker") & "")
                .Item(.Row, 73) = Val(MRd("TagNo") & "")
                .Item(.Row, 74) = UCase(Trim(MRd("Certificate") & ""))
                .Item(.Row, 75) = Val(MRd("PC") & "")
                ' Column 76 carries the same line set as column 13.
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""

                .Item(.Row, 95) = Val(MRd("SalesMan") & "")
                .Item(.Row, 97) = Trim(MRd("OperShName") & "")

                ' Columns 104 to 120 carry the customer code, the purchase-cost flag and the
                ' purchase-side rate and charge figures of the sold item.
                .Item(.Row, 104) = Val(MRd("TCusCode") & "")
                .Item(.Row, 105) = UCase(Trim(MRd("PPrg") & ""))
                .Item(.Row, 106) = Val(MRd("PurRate") & "")
                .Item(.Row, 107) = Val(MRd("PPurity") & "")
                .Item(.Row, 108) = Val(MRd("PRate") & "")
                .Item(.Row, 109) = Val(MRd("PWasPer") & "")
                .Item(.Row, 110) = Val(MRd("PWasGm") & "")
                .Item(.Row, 111) = Val(MRd("PWasFix") & "")
                .Item(.Row, 112) = Val(MRd("PWasPcs") & "")
                .Item(.Row, 113) = Val(MRd("PMCPer") & "")
                .Item(.Row, 114) = Val(MRd("PMCGm") & "")
                .Item(.Row, 115) = Val(MRd("PMCFix") & "")
                .Item(.Row, 116) = Val(MRd("PMCPcs") & "")
                .Item(.Row, 117) = Val(MRd("PHMPer") & "")
                .Item(.Row, 118) = Val(MRd("PHMGm") & "")
                .Item(.Row, 119) = Val(MRd("PHMFix") & "")
                .Item(.Row, 120) = Val(MRd("PHMPcs") & "")
            End With

            ' The sub-product row supplies only its short name, which goes into column 80 of the
            ' new row.
            str = "select * from SubProduct with (nolock) where SubCode=@SubCode"
            MRd = SKReader(str, MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If MRd.Read Then
                MsfSR.Item(MsfSR.Row, 80) = Trim(MRd("SubShName") & "")
            End If
            ' clea and calc1 run only when a sales row was found and the line was added.
            clea()
            calc1()
        End If

        ' With no sales row, or an empty bill number on it, the bill details are taken instead
        ' from the first SalesStone row with the same Rno.
        If Trim(strBillNo) = "" Then
            str = "Select * from SalesStone where Rno=@Rno"
            MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
            If MRd.Read Then
                strBillNo = MRd("BillNo") & ""
                strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
                dblSRefNo = MRd("RefNo") & ""
                iStoneLine = MRd("StoneLine") & ""
            End If
        End If

        ' Without a bill number from either source, no stones are read, and the message below is
        ' shown.
        If Trim(strBillNo) <> "" Then
            ' Stones must match the bill number, RefNo, date and StoneLine, must be issued ('I'),
            ' and must not have de set to 'Y'. Null RefNo and StoneLine are compared as 0. The
            ' date goes in as its dd/MMM/yyyy string.
            str = "select P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName," & _
                    "E.* from SalesStone E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.StoneProCode " & _
                    "where BillNo=@BillNo  and isnull(RefNo,0)=@RefNo and " & _
                    "RDate=@RDate  and RecIss='I' and isnull(StoneLine,0)=@StoneLine  and isnull(de,'')<>'Y' "
            ' RefNo and StoneLine are passed through Val to match the isnull(…,0) comparisons, and
            ' the date goes in as text.
            ros = SKReader(str, TranCon, "@BillNo", strBillNo, "@RefNo", Val(dblSRefNo), "@RDate", strBillDate, "@StoneLine", Val(iStoneLine))
            ' r counts the stone rows added to LstPurStone.
            r = 0
            While ros.Read
                ' Remarks, customer, due date and order number are each taken from the first stone
                ' that has them, and only when the field is still empty.
                If Trim(TxtRemarks.Text) = "" Then TxtRemarks.Text = Trim(ros("BillRemarks") & "")
                If Val(cuscode) = 0 Then cuscode = Val(ros("Tcuscode") & "")
                ' A non-empty due date is reformatted to dd/MMM/yyyy, and an empty one stays
                ' empty.
                If Trim(StrDueDate) = "" Then
                    StrDueDate = Trim(ros("DueDate") & "")
                    If Trim(StrDueDate) <> "" Then
                        StrDueDate = Format(ros("duedate"), "dd/MMM/yyyy")
                    End If
                End If
                ' Trim is used so that a whitespace-only order number counts as empty.
                If Trim(OrderNo) = "" Then OrderNo = Trim(ros("OrderNo") & "")
                With LstPurStone
                    ' The item text is its position (count + 1). Each SubItems.Add(n) adds a
                    ' sub-item in call order, and the number is only the starting text before
                    ' .Text replaces it. So Add(0) becomes SubItems(1), Add(7) becomes
                    ' SubItems(8), and so on.
                    .Items.Add(.Items.Count + 1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    ' Every column uses the same pattern: str1 is reset, taken from the reader
                    ' only when not DBNull, then trimmed, formatted or put through Val.
                    .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Home") Is System.DBNull.Value Then str1 = ros("Home")
                    .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(str1)
                    str1 = ""
                    If Not ros("ProName") Is System.DBNull.Value Then str1 = ros("ProName")
                    .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(str1)

                    str1 = ""
                    If Not ros("SubProName") Is System.DBNull.Value Then str1 = ros("SubProName")
                    .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Pieces") Is System.DBNull.Value Then str1 = ros("Pieces")
                    .Items(.Items.Count - 1).SubItems.Add(4).Text = Format((Val(str1)), "0")
                    str1 = ""
                    If Not ros("GrsWeight") Is System.DBNull.Value Then str1 = ros("GrsWeight")
                    .Items(.Items.Count - 1).SubItems.Add(5).Text = Format(Val(str1), "0.000")
                    str1 = ""

                    If Not ros("Rate") Is System.DBNull.Value Then str1 = ros("Rate")
                    .Items(.Items.Count - 1).SubItems.Add(6).Text = Format((Val(str1)), "0.00")
                    str1 = ""
                    If Not ros("Amount") Is System.DBNull.Value Then str1 = ros("Amount")
                    .Items(.Items.Count - 1).SubItems.Add(7).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    ' The product is stored as its name, 100 spaces, a backtick and the code. The
                    ' name shows in a narrow column, and the code can still be parsed after the
                    ' backtick.
                    If Not ros("StoneProcode") Is System.DBNull.Value Then str1 = ros("ProName") & Space(100) & "`" & ros("stoneProcode")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(str1)

                    str1 = ""
                    ' The sub-product uses the same name-padding-backtick-code form.
                    If Not ros("StoneSubcode") Is System.DBNull.Value Then str1 = ros("SubProName") & Space(100) & "`" & ros("stoneSubcode")
                    .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(str1)
                    str1 = ""
                    If Not ros("SalesMan") Is System.DBNull.Value Then str1 = ros("SalesMan")
                    .Items(.Items.Count - 1).SubItems.Add(10).Text = Val(str1)
                    str1 = ""
                    If Not ros("StoneCalc") Is System.DBNull.Value Then str1 = ros("StoneCalc")
                    .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Stoneline") Is System.DBNull.Value Then str1 = ros("Stoneline")
                    .Items(.Items.Count - 1).SubItems.Add(12).Text = Val(str1)
                    str1 = ""
                    If Not ros("Metal") Is System.DBNull.Value Then str1 = ros("Metal")
                    .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(str1)
                    str1 = ""
                    If Not ros("CategoryCode") Is System.DBNull.Value Then str1 = ros("CategoryCode")
                    .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TaxPer") Is System.DBNull.Value Then str1 = ros("TaxPer")
                    .Items(.Items.Count - 1).SubItems.Add(15).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Tax") Is System.DBNull.Value Then str1 = ros("Tax")
                    .Items(.Items.Count - 1).SubItems.Add(16).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Total") Is System.DBNull.Value Then str1 = ros("Total")
                    .Items(.Items.Count - 1).SubItems.Add(17).Text = Format(Val(str1), "0.00")
                    str1 = ""
                    If Not ros("Procode") Is System.DBNull.Value Then str1 = ros("Procode")
                    .Items(.Items.Count - 1).SubItems.Add(18).Text = Val(str1)
                    str1 = ""
                    If Not ros("Subcode") Is System.DBNull.Value Then str1 = ros("Subcode")
                    .Items(.Items.Count - 1).SubItems.Add(19).Text = Val(str1)
                    str1 = ""
                    If Not ros("EstNo") Is System.DBNull.Value Then str1 = ros("EstNo")
                    .Items(.Items.Count - 1).SubItems.Add(20).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagID") Is System.DBNull.Value Then str1 = ros("TagId")
                    .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(str1)
                    ' Sub-item 23 marks the stone as a sales-return stone.
                    str1 = "SR"
                    .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(str1)
                    str1 = ""
                    If Not ros("OpenCloseSet") Is System.DBNull.Value Then str1 = ros("OpenCloseSet")
                    .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(str1)
                    str1 = ""
                    If Not ros("DiaStnWt") Is System.DBNull.Value Then str1 = ros("DiaStnWt")
                    .Items(.Items.Count - 1).SubItems.Add(24).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtCt") Is System.DBNull.Value Then str1 = ros("DiaStnWtCt")
                    .Items(.Items.Count - 1).SubItems.Add(25).Text = Val(str1)
                    str1 = ""
                    If Not ros("DiaStnWtGm") Is System.DBNull.Value Then str1 = ros("DiaStnWtGm")
                    .Items(.Items.Count - 1).SubItems.Add(26).Text = Val(str1)
                    str1 = ""
                    If Not ros("SalesCode") Is System.DBNull.Value Then str1 = ros("SalesCode")
                    .Items(.Items.Count - 1).SubItems.Add(27).Text = Val(str1)
                    str1 = ""
                    If Not ros("STaxCode") Is System.DBNull.Value Then str1 = ros("STaxCode")
                    .Items(.Items.Count - 1).SubItems.Add(28).Text = Val(str1)
                    str1 = ""
                    If Not ros("Counter") Is System.DBNull.Value Then str1 = ros("Counter")
                    .Items(.Items.Count - 1).SubItems.Add(29).Text = Val(str1)
                    str1 = ""
                    If Not ros("SizeCode") Is System.DBNull.Value Then str1 = ros("SizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(30).Text = Val(str1)
                    str1 = ""
                    If Not ros("StSizeCode") Is System.DBNull.Value Then str1 = ros("StSizeCode")
                    .Items(.Items.Count - 1).SubItems.Add(31).Text = Val(str1)
                    str1 = ""
                    If Not ros("TagType") Is System.DBNull.Value Then str1 = ros("TagType")
                    .Items(.Items.Count - 1).SubItems.Add(32).Text = Val(str1)
                    str1 = ""
                    If Not ros("StTagType") Is System.DBNull.Value Then str1 = ros("StTagType")
                    .Items(.Items.Count - 1).SubItems.Add(33).Text = Val(str1)
                    str1 = ""
                    If Not ros("DealerTagID") Is System.DBNull.Value Then str1 = ros("DealerTagID")
                    .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(str1)
                    str1 = ""
                    ' The stone's bill reference follows the same SerNo-else-RecIssNo rule as grid
                    ' column 59.
                    .Items(.Items.Count - 1).SubItems.Add(35).Text = "BillNo : " & IIf(Val(ros("SerNo") & "") = 0, Trim(ros("RecIssNo") & ""), Trim(ros("SerNo") & "")) & ", Date : " & Format((ros("RDate")), "dd/MMM/yyyy")
                    str1 = ""
                    If Not ros("Maker") Is System.DBNull.Value Then str1 = ros("Maker")
                    .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(str1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
                    .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(str1)
                    str1 = ""
                    If Not ros("Certificate") Is System.DBNull.Value Then str1 = ros("Certificate")
                    .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(str1)
                    str1 = ""
                    If Not ros("PC") Is System.DBNull.Value Then str1 = ros("PC")
                    .Items(.Items.Count - 1).SubItems.Add(39).Text = Format(Val(str1), "0.00")

                    ' Sub-items 41 to 43 are filled as empty, then copies of this item's
                    ' SubItems(8), (17) and (18). Those are the Amount, Tax and Total added
                    ' earlier as Add(7), Add(16) and Add(17).
                    .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                    ' SubItems(8) is read by index, which counts the item text as index 0, so this
                    ' copies the Amount and not the Rate.
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                    str1 = ""

                    ' SEstNo is read through Val, so a null gives 0.
                    If Not ros("SEstNo") Is System.DBNull.Value Then str1 = ros("SEstNo")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(str1)
                    str1 = ""
                End With
                ' The counter rises once for each stone read.
                r = r + 1
            End While
        Else
            ' This message is shown when neither the sales row nor SalesStone gave a bill number,
            ' so no stones were listed.
            MsgBox("Invalid Data in Stone")
        End If

    End Sub

    ''' <summary>
    ''' On Enter, SalManCod is set from the staff short name, and focus moves to the cash field
    ''' unless the name is refused.
    ''' </summary>
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The code is cleared first, so a name that is refused, or left empty, leaves 0.
            SalManCod = 0
            ' An empty name is allowed only for the listed company codes, and leaves SalManCod at
            ' 0.
            If Trim(TxtStaffName.Text) = "" Then
                ' The list repeats a few codes, which has no effect on the result.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly) : Exit Sub
                End If
            Else
                Dim RsTmp As SqlDataReader
                ' Only operators not flagged in de or Retd match.
                RsTmp = SKReader("Select * from Operator with (nolock) where Oper_ShName=@ShName and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon, "@ShName", Trim(TxtStaffName.Text))
                ' The first matching operator row gives the code. No match stops with a message,
                ' and focus stays put.
                If RsTmp.Read Then
                    SalManCod = Val(RsTmp.Item("Oper_Code") & "")
                Else
                    MsgBox("Invalid Staff Name Kindly Check", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If
            ' For the same company codes a code of 0 is accepted. For every other company a code
            ' that is not above zero stops here.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                If Val(SalManCod) <= 0 Then
                    MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly) : Exit Sub
                End If
            End If
            ' Focus reaches the cash field only after the name checks have passed.
            TxtCash.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter checks that a cash counter is chosen, then opens the first tab and puts the issue grid
    ''' on column 78.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Other keys fall through, so the combo keeps its normal key handling.
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) = "" Then
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            Else
                ' The first tab is selected before the grid takes focus, so the grid is on the
                ' visible page.
                TabEstimate.SelectedIndex = 0
                ' Column 78 is made current before focus so entry starts there.
                MsfSA.Col = 78
                MsfSA.Focus()
            End If
        End If
    End Sub

    ''' <summary>Enter starts a new line in the issue grid; Escape takes the grids into the lists and totals.</summary>
    Private Sub TxtEstNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEstNos.KeyDown
        ' The estimate grid's key handler runs with MsfSA as sender and a made-up F6 key, so
        ' whatever F6 does there runs without a key press.
        If e.KeyCode = Keys.Enter Then
            ' The first tab is opened first so the grid being worked on is shown.
            TabEstimate.SelectedIndex = 0
            MsfSalEstimate_KeyDown(MsfSA, New KeyEventArgs(Keys.F6))
        ElseIf e.KeyCode = Keys.Escape Then
            ' Fills and calcS run before focus moves, so the discount field sees up-to-date
            ' totals.
            Fills()
            calcS()
            TxtDiscount.Focus()
        End If
    End Sub

    ''' <summary>The text slip of these companies: the screen's own text slip layout.</summary>
    Private Sub RecPrintAEJ12(ByVal StrEstNosPrint As String)
        ' All the work is done by RecPrintSRR83, which receives the same estimate-number text.
        RecPrintSRR83(StrEstNosPrint)
    End Sub

    ' The OthIssue (and OthIssueStone) columns of an issue line and the LstSales / LstStone
    ' sub-item each is read from, as the sales bill's lists hold them (":s" marks a text column).
    Private Shared ReadOnly LineColumns() As String = Split("TagId:49:s,TagNo:1,Home:2:s,Weight:3,LessWeight:4,NetWeight:5,Pieces:6,Wastage:7,MakCharge:8,HM:9," &
        "Counter:12,StoneLine:13,RateId:14,TagType:15,SalesMan:16,SizeCode:17,McFix:18,McGm:19,McPcs:20,McPer:21,HMFix:22,HMGm:23,HMPcs:24,HMPer:25," &
        "WasFix:26,WasGm:27,WasPcs:28,WasPer:29,StoneWt:30,DiamondWt:31,StoneAmt:32,DiamondAmt:33,Rate:34,CategoryCode:35:s,Amount:36,TaxPer:37,Tax:38,Total:39," &
        "GRate:40,SRate:41,SEstNo:43,ProCode:45,SubCode:46,StoneTax:47,DiamondTax:48,BillType:50:s,OpenCloseSet:51:s,Purity:58,PureWeight:59,SalesCode:60," &
        "STaxCode:61,DealerTagID:62:s,Remarks:63:s,TagGrsWeight:65", ",")
    ''' <summary>
    ''' Each map entry has the form "column:sub-item" with an optional ":s". For example, "Pieces:5"
    ''' saves Val of LstStone sub-item 5, and "TagId:1:s" saves sub-item 1 as trimmed text.
    ''' LineColumns does the same for LstSales lines into OthIssue.
    ''' </summary>
    Private Shared ReadOnly StoneColumns() As String = Split("TagId:1:s,Home:2:s,Pieces:5,GrsWeight:6,ProCode:3,SubCode:4,Rate:7,Amount:8,SalesMan:11," &
        "StoneLine:13,CategoryCode:15:s,TaxPer:16,Tax:17,Total:18,BillType:19:s,SalesCode:25,STaxCode:26,Counter:27,SizeCode:28", ",")

    ''' <summary>The values of one list line by a column map, numbers through Val.</summary>
    Private Shared Function LineValues(ByVal It As ListViewItem, ByVal Map() As String) As Dictionary(Of String, Object)
        ' The dictionary ignores case, so "TagId" here and "TagID" or "tagid" in other lookups
        ' find the same value.
        Dim V As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For Each M As String In Map
            Dim P() As String = Split(M, ":")
            ' A sub-item index at or beyond the item's count reads as an empty string. A short
            ' line therefore saves 0 for numbers and an empty string for text instead of failing.
            Dim T As String = IIf(CInt(P(1)) < It.SubItems.Count, Trim(It.SubItems(CInt(P(1))).Text), "")
            ' An entry with a third part keeps its text, and one without it keeps Val of the text.
            ' For example, "12.500g" becomes 12.5 and "abc" becomes 0.
            If P.Length > 2 Then V(P(0)) = T Else V(P(0)) = Val(T)
        Next
        ' The keys are the table column names, so the dictionary can be merged with the bill
        ' header and inserted as it is.
        Return V
    End Function

    ''' <summary>
    ''' Saves the issue: under the next RefNo and other-issue number (BControl), one OthIssue row
    ''' (RecIss I) a line of LstSales and one OthIssueStone row a stone of LstStone, with the
    ''' bill's number, date, branch, counter, customer and staff, as the Show list, the slip and
    ''' the other-issue report read them; the tags issued in Taged (or an issue row in NonTaged
    ''' for stock without a tag). Then it writes the slip file, offers the print and starts anew.
    ''' </summary>
    Private Sub save()
        ' The user code is taken from the main form's label, and 0 stops the save.
        lblUserCode.Text = Val(frmSKSUNMAIN.lblusercode.Text)
        If Val(lblUserCode.Text) = 0 Then MsgBox("Invalid User Please Login") : Exit Sub
        ' An issue with no LstSales lines is refused before the question is asked.
        If LstSales.Items.Count = 0 Then MsgBox("Invalid Details") : Exit Sub
        If MsgBox("Do You Want Save", vbYesNo + vbQuestion, "S.SOLSATRO") <> vbYes Then Exit Sub
        ' The bill date is the latest CurDate in DateSession for project 4. This replaces whatever
        ' the date picker showed.
        Dim Rs As SqlDataReader = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        ' An empty or missing session date closes the reader and stops the save before any
        ' connection is opened for writing.
        If Rs.Read AndAlso Trim(Rs("Dates") & "") <> "" Then DtpBillDate.Value = Format(Rs("Dates"), "dd/MMM/yyyy") Else Rs.Close() : MsgBox("Date Session Failed") : Exit Sub
        Rs.Close()
        Dim RDate As Date = DtpBillDate.Value.Date
        ' The branch code is the text after the backtick in the branch combo, and Val gives 0 when
        ' there is none.
        Dim Branch As Integer = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        cuscode = Val(TxtCusCode.Text)
        ' A new connection with its own transaction is used, so the numbering, every row and every
        ' stock change commit or roll back together.
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        Dim Tr As SqlTransaction = Con.BeginTransaction()
        ' The lock flag is written first inside the transaction. Its row locks are then held until
        ' commit, and a second save running the same update waits before it can read the numbers.
        Dim Cmd As New SqlCommand("update BControl set Lok='Y'", Con, Tr)
        Dim Cols As New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)
        Dim RefNo As Double, RecIssNo As Long, YearControl As String = ""
        Try
            ' This runs inside Try, so a failure here also goes to the rollback.
            Cmd.ExecuteNonQuery()
            Cmd.CommandText = "select RefNo,otherissueno,YearControl from BControl"
            Using Rd As SqlDataReader = Cmd.ExecuteReader()
                ' The next numbers are the stored ones plus one: RefNo 900 and otherissueno 41
                ' give 901 and 42. With no BControl row, both stay 0.
                If Rd.Read Then RefNo = Val(Rd("RefNo") & "") + 1 : RecIssNo = Val(Rd("otherissueno") & "") + 1 : YearControl = Trim(Rd("YearControl") & "")
            End Using
            ' The raised numbers are written back before any issue row, under the same
            ' transaction.
            Cmd.CommandText = "update BControl set RefNo=@RefNo,otherissueno=@No"
            Cmd.Parameters.AddWithValue("@RefNo", RefNo)
            Cmd.Parameters.AddWithValue("@No", RecIssNo)
            Cmd.ExecuteNonQuery()
            ' Bill values are shared by every row. For example, issue 42, YearControl "Y1" and
            ' branch 3 give BillNo "OI42-Y13". UpTime is written without padding, such as "9:5:7".
            Dim Bill As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                {"RDate", RDate}, {"BillNo", "OI" & RecIssNo & "-" & YearControl & Branch}, {"RefNo", RefNo}, {"RecIssNo", RecIssNo}, {"RecIss", "I"},
                {"YearControl", YearControl}, {"Node_Id", Trim(Node_ID)}, {"CashCounterCode", Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))},
                {"Branch", Branch}, {"TCusCode", cuscode}, {"EntryPoint", "OTHER ISSUE"}, {"BillRemarks", Trim(TxtRemarks.Text)},
                {"ProjectCode", 4}, {"UpStaff", Val(lblUserCode.Text)}, {"UpDated", Now.Date}, {"UpTime", Now.Hour & ":" & Now.Minute & ":" & Now.Second}, {"Edi", "N"}, {"De", "N"}}
            ' A shop repair (the kind the shop repair menu item opens the issue in) marks its rows
            ' RS, as the shop repair receipt reads them back.
            If Trim(CboOnlineType.Text) = "REPAIR SHOP" Then Bill("BillType") = "RS"
            ' LstSales lines are saved first, then LstStone stones, each line getting one insert.
            For Each Lst As ListView In New ListView() {LstSales, LstStone}
                For Each It As ListViewItem In Lst.Items
                    ' Sales lines use LineColumns and stones use StoneColumns.
                    Dim V As Dictionary(Of String, Object) = LineValues(It, IIf(Lst Is LstSales, LineColumns, StoneColumns))
                    ' The bill values are applied after the line values, so a key in both, such as
                    ' BillType on a shop repair, takes the bill's value.
                    For Each KV As KeyValuePair(Of String, Object) In Bill
                        V(KV.Key) = KV.Value
                    Next
                    ' Metal is read from sub-item 42 of a sales line or 14 of a stone, and keeps
                    ' only its first character.
                    Dim MetalAt As Integer = IIf(Lst Is LstSales, 42, 14)
                    ' When the line has no such sub-item, Metal is left out of the row.
                    If MetalAt < It.SubItems.Count Then V("Metal") = Mid(Trim(It.SubItems(MetalAt).Text), 1, 1)
                    ' The same Cols dictionary is passed to every insert made by this save.
                    SKInsertRow(Cmd, IIf(Lst Is LstSales, "OthIssue", "OthIssueStone"), V, Cols)
                    ' Only sales lines change stock, while stone rows are only recorded.
                    If Lst Is LstSales Then StockOut(Cmd, Cols, V)
                Next
            Next
            ' The lock flag is cleared inside the same transaction, just before the commit.
            Cmd.CommandText = "update BControl set Lok='N'"
            Cmd.ExecuteNonQuery()
            Tr.Commit()
        Catch ex As Exception
            ' The rollback undoes the numbering, the rows and the tag updates together. The save
            ' then stops before the slip file is written or the screen is cleared.
            Tr.Rollback()
            MsgBox(ex.Message & " Kindly ReTry")
            Exit Sub
        Finally
            ' The connection is closed on success and failure alike.
            Con.Close()
        End Try
        ' The slip file is overwritten, with each key padded to 12 characters before the colon.
        ' For example, "RefNo" (5 letters) plus 7 spaces, or "YearControl" (11) plus 1.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
        PrintLine(1, "RefNo" & Space(7) & ":" & RefNo)
        PrintLine(1, "RecIssNo" & Space(4) & ":" & RecIssNo)
        PrintLine(1, "BillType" & Space(4) & ":I")
        PrintLine(1, "YearControl" & Space(1) & ":" & YearControl)
        PrintLine(1, "BillDate" & Space(4) & ":" & Format(RDate, "dd/MMM/yyyy"))
        FileClose(1)
        ' The print is offered only after the file is written, so RecPrint can read the saved
        ' numbers from it.
        If MsgBox("Saved Issue No " & RecIssNo & " Do You Want Print", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "S.SOLSATRO") = vbYes Then RecPrint()
        ' The screen is reset for a new issue whether or not the slip was printed.
        RadioNew_Click(RadioNew, SKClick)
    End Sub

    ''' <summary>Marks the line's tag issued, or writes an issue row of untagged stock in NonTaged.</summary>
    Private Sub StockOut(ByVal Cmd As SqlCommand, ByVal Cols As Dictionary(Of String, HashSet(Of String)), ByVal V As Dictionary(Of String, Object))
        ' A line with a tag first tries to mark that tag issued. A line without one goes straight
        ' to the NonTaged insert.
        If Trim(V("TagId") & "") <> "" Then
            Cmd.Parameters.Clear()
            ' The parameter values come from the line's merged values, so the tag gets the bill's
            ' date, RefNo, issue number, year, bill number and branch.
            For Each N As String In {"TagId", "RDate", "RefNo", "RecIssNo", "YearControl", "BillNo", "Branch"}
                Cmd.Parameters.AddWithValue("@" & N, V(N))
            Next
            ' The update only reaches a tag that is not deleted and has no IDate, so a tag already
            ' issued is left unchanged.
            Cmd.CommandText = "update " & StrEstimate & "Taged set Transfered='',IDate=@RDate,IRefNo=@RefNo,RecIssNo=@RecIssNo,IYearControl=@YearControl,BillNo=@BillNo,IBranch=@Branch,IType='OI' where TagId=@TagId and isnull(de,'')<>'Y' and IDate is null"
            ' The number of rows changed decides whether the tag was moved.
            Dim Moved As Integer = Cmd.ExecuteNonQuery()
            Cmd.Parameters.Clear()
            ' When the tag row was updated, no NonTaged row is written. An unknown, deleted or
            ' already issued tag falls through to the NonTaged insert.
            If Moved > 0 Then Exit Sub
        End If
        ' The values are copied into a new dictionary, so the changes below stay out of the
        ' dictionary used for the OthIssue row.
        Dim NT As New Dictionary(Of String, Object)(V, StringComparer.OrdinalIgnoreCase)
        ' The untagged row takes GrsWeight from the line's Weight, is marked issued, and uses
        ' StockBranch in place of the bill's branch.
        NT("GrsWeight") = V("Weight") : NT("RecIss") = "I" : NT("Branch") = StockBranch
        ' The table name is prefixed with StrEstimate, the same prefix as the Taged update.
        SKInsertRow(Cmd, StrEstimate & "NonTaged", NT, Cols)
    End Sub
    ''' <summary>Enter shows the chosen issue of the Show list; Escape leaves the list for a new issue.</summary>
    Private Sub MsfView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfView.KeyDown
        ' Enter runs the row-change handler by hand, which fills the screen from the chosen row
        ' even when the row did not change.
        If e.KeyCode = Keys.Enter Then
            MsfView_RowColChange(MsfView, EventArgs.Empty)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape resets the screen for a new issue.
            RadioNew_Click(RadioNew, SKClick)
        End If
    End Sub

    ''' <summary>
    ''' BackColorSk is given 1 when one of the payment fields gets focus, and 0 when a field in the
    ''' Leave list loses it.
    ''' </summary>
    Private Sub Payment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter, CboOnlineType.Enter, TxtBalance.Enter, TxtCash.Enter, TxtCreditBalance.Enter, TxtCreditCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Payment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOnlineType.Leave, TxtCreditBalance.Leave, TxtCreditCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        ' Sending F4 on focus opens the combo's list so the counter can be picked at once.
        SendKeys.Send("{f4}")
    End Sub

    Private Sub CboOnlineType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOnlineType.KeyDown
        ' Enter on the online type runs the cash counter's Enter check, passing the same key
        ' event.
        If e.KeyCode = Keys.Enter Then CboCashCounter_KeyDown(CboCashCounter, e)
    End Sub

    Private Sub CboOnlineType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOnlineType.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The payment fields: Enter goes on to the next field (the discount works the totals out
    ''' again first, the balance goes on to the save); F1 on the card, chit and slip fields is not
    ''' typed into.
    ''' </summary>
    Private Sub Payment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCreditCard.KeyDown, TxtBalance.KeyDown, TxtCash.KeyDown, TxtChitCard.KeyDown, TxtCreditBalance.KeyDown, TxtCreditCardAmt.KeyDown, TxtDiscount.KeyDown, TxtSavNo.KeyDown, TxtSlipNo.KeyDown
        ' Only Enter is handled, and other keys keep their normal behaviour.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' On the discount field the totals are worked out again before focus moves.
        If sender Is TxtDiscount Then calcS()
        ' The balance field hands over to the save button. Every other field goes to the next
        ' control in tab order, wrapping at the end.
        If sender Is TxtBalance Then cmdSave.Focus() Else Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    Private Sub TxtCreditCard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtCreditCard.KeyPress
        ' Every key press is swallowed, so this field cannot be typed into. A double-click moves
        ' to the card combo instead.
        e.Handled = True
    End Sub

    Private Sub TxtCreditCard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.DoubleClick
        CboCreditCard.Focus()
    End Sub

    ''' <summary>Delete takes the chosen card or chit line out.</summary>
    Private Sub PaymentList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown, LstCreditCard.KeyDown
        Dim Lst As ListView = sender
        ' Delete removes only the first selected line, and does nothing when no line is selected.
        If e.KeyCode = Keys.Delete And Lst.SelectedItems.Count > 0 Then Lst.SelectedItems(0).Remove()
    End Sub

    ''' <summary>Enter takes the customer of the chosen row of the list; Escape closes the list.</summary>
    Private Sub cusflx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cusflx.KeyDown
        ' Enter needs a data row below the header. The code is read from the CusCode column, and
        ' the customer key handler then runs with E1.
        If e.KeyCode = Keys.Enter And cusflx.Row > 0 Then
            TxtCusCode.Text = Val(cusflx(cusflx.Row, "CusCode") & "")
            cusflx.Visible = False
            ' The customer code's own key handler runs as though a key had been pressed in that
            ' field.
            TxtCusCode_KeyDown(TxtCusCode, E1)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the list and returns focus to the name field.
            cusflx.Visible = False
            TxtName.Focus()
        End If
    End Sub

    ''' <summary>Deletes the issue chosen in the Show list: its rows are marked deleted and its tags go back to stock.</summary>
    Private Sub CmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        ' The delete needs the Show list on screen with a data row chosen.
        If Not MsfView.Visible Or MsfView.Row < 1 Then MsgBox("Select the Issue in Show") : Exit Sub
        Dim RefNo As Double = Val(MsfView(MsfView.Row, "RefNo") & "")
        ' A row with RefNo 0 stops before the question is asked.
        If RefNo = 0 Or MsgBox("Do You Want Delete", MsgBoxStyle.YesNo + MsgBoxStyle.Critical) <> MsgBoxResult.Yes Then Exit Sub
        Dim Con As New SqlConnection(TranStr)
        Con.Open()
        ' A single batch marks the issue and stone rows deleted and clears the issue fields of
        ' each tag this issue marked, matched by IRefNo and IType "OI".
        Dim Cmd As New SqlCommand("update OthIssue set de='Y' where RefNo=@RefNo; update OthIssueStone set de='Y' where RefNo=@RefNo; update " & StrEstimate & "Taged set IDate=Null,IRefNo=Null,RecIssNo=Null,IYearControl=Null where IRefNo=@RefNo and IType='OI'", Con)
        Cmd.Parameters.AddWithValue("@RefNo", RefNo)
        ' The three updates run on their own connection without a transaction.
        Cmd.ExecuteNonQuery()
        Con.Close()
        ' The Show list is refilled after the delete.
        FillView()
    End Sub
End Class
