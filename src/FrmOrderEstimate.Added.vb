' Builds, reloads, prices and prints jewellery estimate lines for the order estimate screen. save
' writes the issue and receipt lists (LstSales, LstPurchase) and their stones (LstStone,
' LstPurStone) into EstSales and EstSalesStone inside one transaction, under a fresh number taken
' from BControl. It then optionally writes SupSalPrint.txt and calls ViewShow and RecPrint. FillSR
' pulls one saved line and its issued stones back into MsfSR and LstPurStone, and FillValidate
' moves the chosen MsfSA row and its stones into the edit boxes and LstSt. FillValidate then calls
' FillWastate for the rate heads and recomputes wastage, making, hallmark and amounts before
' FillSA. RecPrintSRR83 lays out DataSalView and DataColl as a text slip that a batch file sends
' to the printer, and the key handlers move focus along the entry path.
Imports System.Data.SqlClient
' Members that FrmOrderEstimate calls, as its sibling screens have them (the
' estimate, the order delivery and the other issue), which share its grids and lists.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the order estimate under the next order delivery estimate number (BControl
    ''' OrderDeliveryEstNo): a row in EstSales for each line of LstSales (issued) and LstPurchase
    ''' (received), and a row in EstSalesStone for each stone of LstStone and LstPurStone, in one
    ''' transaction, as the order delivery stages its estimate rows; BillNo is the order delivered,
    ''' as the slip looks it up. Show, the view and the slip read them back.
    ''' </summary>
    Private Sub save()
        ' i and j are never assigned in save, so every row goes in with SerNo 0 and RefNo 0.
        ' FillSR reads a zero SerNo as the cue to label a reloaded line with its RecIssNo instead.
        Dim i As Long
        Dim j As Double
        ' k is the estimate number chosen inside the transaction below. It is written as RecIssNo
        ' on every EstSales and EstSalesStone row of this save, shown in TxtRecIssNo and the
        ' confirmation prompt, and written to the print file as the key of the slip.
        Dim k As Long
        ' DiscReason and DiscPer keep these starting values throughout save, so each row is stored
        ' with CDiscPer 0 and an empty DiscRemarks.
        Dim DiscReason As String = ""
        Dim DiscPer As Double = 0
        Dim StrBillNo As String = ""
        Dim YearNo As String = ""
        ' This connection is local to save. It is opened after the confirmation prompt and closed
        ' after Commit, and it is separate from the TranCon that FillSR reads through.
        Dim TranCon As New SqlConnection(ConSet.TranStr)
        Dim TTran As SqlTransaction = Nothing
        ' M becomes 1 only once BeginTransaction has succeeded. The error handler uses it so that
        ' a failure while opening the connection or reading YearControl does not call Rollback on
        ' a transaction that does not exist.
        Dim M As Integer = 0

        ' The user code is copied from the main form on every save. Val turns an empty or
        ' non-numeric label into 0, and that refuses the save before any database work starts.
        lblUserCode.Text = Val(MainForm.lblUserCode.Text)
        If Val(lblUserCode.Text) = 0 Then
            MsgBox("Invalid User Please Login In Estimate Menu")
            Exit Sub
        End If
        ' Answering No leaves the lists untouched and opens nothing, so the user can keep editing
        ' and save again later.
        If MsgBox("Do You Want Save", vbYesNo + vbQuestion, "S.SOLSATRO") <> vbYes Then Exit Sub
        ' From here on, any runtime error jumps to ErrHand. Everything inserted so far is rolled
        ' back there and the message is shown, while the lists stay filled for another try.
        On Error GoTo ErrHand
        TranCon.Open()
        ' YearControl is read from the first BControl row before the transaction begins. If
        ' BControl has no row, YearNo stays empty and every saved row carries an empty
        ' YearControl.
        Dim TranCmd As New SqlCommand("select * from BControl", TranCon)
        Dim TranRd As SqlDataReader = TranCmd.ExecuteReader()
        If TranRd.Read Then YearNo = Trim(TranRd("YearControl") & "")
        TranRd.Close()
        ' Everything from here to Commit runs in TTran. ADO.NET refuses to run a command on a
        ' connection with a pending transaction unless the command's Transaction is set, which is
        ' why TranCmd is enlisted before its next use.
        TTran = TranCon.BeginTransaction
        M = 1
        TranCmd.Transaction = TTran
        TranCmd.CommandText = "select max(OrderDeliveryEstNo) from BControl"
        ' The number starts from the largest OrderDeliveryEstNo. A null result becomes "" and then
        ' 0 through Val, so the first estimate on an empty counter is 1.
        k = Val(TranCmd.ExecuteScalar() & "")
        ' The loop steps k until no EstSales row already uses it as RecIssNo on the bill date. For
        ' example, with the counter at 41 and rows already saved as 42 that day, 42 is tried and
        ' found, then 43 is free, so k is 43. Parameters are cleared each pass because
        ' AddWithValue would otherwise add a second @No and @RDate.
        Do
            k = k + 1
            TranCmd.Parameters.Clear()
            TranCmd.Parameters.AddWithValue("@No", k)
            TranCmd.Parameters.AddWithValue("@RDate", DtpBillDate.Value.Date)
            TranCmd.CommandText = "select count(*) from EstSales where RecIssNo=@No and rdate=@RDate"
        Loop While Val(TranCmd.ExecuteScalar() & "") > 0
        ' This UPDATE has no WHERE clause, so every BControl row takes the new number. It reuses
        ' the @No parameter left bound to k by the last pass of the loop above.
        TranCmd.CommandText = "update BControl set OrderDeliveryEstNo=@No"
        TranCmd.ExecuteNonQuery()
        TxtRecIssNo.Text = k
        ' The order number is stored as BillNo on every row. FillSR later finds the stones of a
        ' line by this BillNo together with RefNo, date and StoneLine.
        StrBillNo = Trim(TxtOrderNo.Text)

        Dim I1 As Integer
        For Each Lst As ListView In {LstSales, LstPurchase}
        With Lst
            For I1 = 0 To .Items.Count - 1
                ' The row's values by column, inserted as parameters (SKInsertRow).
                Dim V As New Dictionary(Of String, Object)
                ' CusCode is always stored as 0. The customer goes in TCusCode further down, taken
                ' from the form-level CusCode.
                V("CusCode") = 0

                ' RDate, BillDate and EstDate all take the picker's date without its time part.
                ' That matches the rdate comparison used when the free number was chosen.
                V("RDate") = DtpBillDate.Value.Date

                V("BillDate") = DtpBillDate.Value.Date

                V("EstDate") = DtpBillDate.Value.Date

                V("BillNo") = Trim(StrBillNo)

                ' Sub-item indexes are the list's column positions and are not in sequence: for
                ' example 45–48 sit between 9 and 12, and 77 and 80–85 are skipped. If a column
                ' moves in the list, the index here has to follow it.
                V("TagNo") = Val(.Items(I1).SubItems(1).Text)

                ' Home is stored as the text of its numeric value, so "05" becomes "5" and an
                ' empty cell becomes "0".
                V("Home") = Val(.Items(I1).SubItems(2).Text) & ""

                ' Format followed by CDec rounds each figure to the places in its pattern before
                ' it is stored. For example, "12.3456" becomes "12.35" and then 12.35, and an
                ' empty cell becomes 0.
                V("Weight") = CDec(Format(Val(.Items(I1).SubItems(3).Text), "0.00"))

                V("LessWeight") = CDec(Format(Val(.Items(I1).SubItems(4).Text), "0.00"))

                V("NetWeight") = CDec(Format(Val(.Items(I1).SubItems(5).Text), "0.00"))

                ' Pieces keeps one decimal place, so "2.46" is stored as 2.5.
                V("Pieces") = CDec(Format(Val(.Items(I1).SubItems(6).Text), "0.0"))

                ' Wastage keeps three decimals, unlike the charge columns around it, which keep
                ' two.
                V("Wastage") = CDec(Format(Val(.Items(I1).SubItems(7).Text), "0.000"))

                V("Makcharge") = CDec(Format(Val(.Items(I1).SubItems(8).Text), "0.00"))

                V("HM") = CDec(Format(Val(.Items(I1).SubItems(9).Text), "0.00"))

                ' ProCode and SubCode come from hidden columns 45 and 46, not from the product
                ' combos, so they must already hold the codes when the line is added to the list.
                V("ProCode") = Val(.Items(I1).SubItems(45).Text)

                V("SubCode") = Val(.Items(I1).SubItems(46).Text)

                V("StoneTax") = CDec(Format(Val(.Items(I1).SubItems(47).Text), "0.00"))

                V("DiamondTax") = CDec(Format(Val(.Items(I1).SubItems(48).Text), "0.00"))

                V("Counter") = Val(.Items(I1).SubItems(12).Text)

                ' StoneLine links a line to its stones. The stone lists carry the same number in
                ' their sub-item 13, and FillValidate matches stones to a grid row on it.
                V("StoneLine") = Val(.Items(I1).SubItems(13).Text)
                'stoneline
                V("RateId") = CDec(Format(Val(.Items(I1).SubItems(14).Text), "0.00"))

                V("TagType") = Val(.Items(I1).SubItems(15).Text)

                V("SalesMan") = Val(.Items(I1).SubItems(16).Text)

                V("SizeCode") = Val(.Items(I1).SubItems(17).Text)

                V("MCfix") = CDec(Format(Val(.Items(I1).SubItems(18).Text), "0.00"))

                V("MCgm") = CDec(Format(Val(.Items(I1).SubItems(19).Text), "0.00"))

                V("MCpcs") = CDec(Format(Val(.Items(I1).SubItems(20).Text), "0.00"))

                V("MCper") = CDec(Format(Val(.Items(I1).SubItems(21).Text), "0.00"))

                V("HMfix") = CDec(Format(Val(.Items(I1).SubItems(22).Text), "0.00"))

                V("HMgm") = CDec(Format(Val(.Items(I1).SubItems(23).Text), "0.00"))

                V("HMpcs") = CDec(Format(Val(.Items(I1).SubItems(24).Text), "0.00"))

                V("HMper") = CDec(Format(Val(.Items(I1).SubItems(25).Text), "0.00"))

                V("Wasfix") = CDec(Format(Val(.Items(I1).SubItems(26).Text), "0.00"))

                V("Wasgm") = CDec(Format(Val(.Items(I1).SubItems(27).Text), "0.00"))

                V("Waspcs") = CDec(Format(Val(.Items(I1).SubItems(28).Text), "0.00"))

                V("Wasper") = CDec(Format(Val(.Items(I1).SubItems(29).Text), "0.00"))

                V("StoneWt") = CDec(Format(Val(.Items(I1).SubItems(30).Text), "0.000"))

                V("DiamondWt") = CDec(Format(Val(.Items(I1).SubItems(31).Text), "0.00"))

                V("StoneAmt") = CDec(Format(Val(.Items(I1).SubItems(32).Text), "0.00"))

                V("DiamondAmt") = CDec(Format(Val(.Items(I1).SubItems(33).Text), "0.00"))

                ' Text columns such as TagId, BillType and OpenCloseSet are only trimmed, so an
                ' empty cell is stored as an empty string rather than null.
                V("TagId") = Trim(.Items(I1).SubItems(49).Text)

                V("BillType") = Trim(.Items(I1).SubItems(50).Text)

                V("OpenCloseSet") = Trim(.Items(I1).SubItems(51).Text)

                ' The diamond and stone weight columns keep three decimals, while the totals
                ' DiamondWt and StoneAmt beside them keep two.
                V("DiaWt") = CDec(Format(Val(.Items(I1).SubItems(52).Text), "0.000"))

                V("StnWt") = CDec(Format(Val(.Items(I1).SubItems(53).Text), "0.000"))

                V("DiaWtCt") = CDec(Format(Val(.Items(I1).SubItems(54).Text), "0.000"))

                V("StnWtCt") = CDec(Format(Val(.Items(I1).SubItems(55).Text), "0.000"))

                V("DiaWtGm") = CDec(Format(Val(.Items(I1).SubItems(56).Text), "0.000"))

                V("StnWtGm") = CDec(Format(Val(.Items(I1).SubItems(57).Text), "0.000"))

                V("Purity") = CDec(Format(Val(.Items(I1).SubItems(58).Text), "0.00"))

                V("PureWeight") = CDec(Format(Val(.Items(I1).SubItems(59).Text), "0.000"))


                V("SalesCode") = Val(.Items(I1).SubItems(60).Text)

                V("STaxCode") = Val(.Items(I1).SubItems(61).Text)

                V("DealerTagID") = Trim(.Items(I1).SubItems(62).Text)

                V("Remarks") = Trim(.Items(I1).SubItems(63).Text)

                ' The "0" pattern rounds the tag piece counts to whole numbers, so "2.6" is stored
                ' as 3.
                V("TagPieces") = CDec(Format(Val(Trim(.Items(I1).SubItems(64).Text)), "0"))

                V("TagGrsweight") = CDec(Format(Val(Trim(.Items(I1).SubItems(65).Text)), "0.00"))

                V("Tagnetweight") = CDec(Format(Val(Trim(.Items(I1).SubItems(66).Text)), "0.00"))

                V("TagRateid") = CDec(Format(Val(Trim(.Items(I1).SubItems(67).Text)), "0.00"))

                V("TagDiaWt") = CDec(Format(Val(Trim(.Items(I1).SubItems(68).Text)), "0.00"))

                V("TagDiamondAmt") = CDec(Format(Val(Trim(.Items(I1).SubItems(69).Text)), "0.00"))

                V("TagStnWt") = CDec(Format(Val(Trim(.Items(I1).SubItems(70).Text)), "0.00"))

                V("TagStoneAmt") = CDec(Format(Val(Trim(.Items(I1).SubItems(71).Text)), "0.00"))

                V("TagDiamondPcs") = CDec(Format(Val(Trim(.Items(I1).SubItems(72).Text)), "0"))

                V("TagStonePcs") = CDec(Format(Val(Trim(.Items(I1).SubItems(73).Text)), "0"))

                V("DiamondPcs") = CDec(Format(Val(Trim(.Items(I1).SubItems(74).Text)), "0"))

                V("StonePcs") = CDec(Format(Val(Trim(.Items(I1).SubItems(75).Text)), "0"))

                V("Maker") = Val(Trim(.Items(I1).SubItems(76).Text))

                ' Certificate is upper-cased before storage. FillSR also upper-cases it when
                ' reading it back.
                V("Certificate") = UCase(Trim(.Items(I1).SubItems(78).Text))

                V("PC") = CDec(Format(Val(.Items(I1).SubItems(79).Text), "0.00"))

                ' Discount and the three before-discount figures go in as unrounded Val values,
                ' unlike the formatted amount columns.
                V("Discount") = Val(.Items(I1).SubItems(86).Text)

                V("CDiscPer") = Val(DiscPer)

                V("AmtBeforeDisc") = Val(.Items(I1).SubItems(87).Text)

                V("TaxBeforeDisc") = Val(.Items(I1).SubItems(88).Text)

                V("TotalBeforeDisc") = Val(.Items(I1).SubItems(89).Text)


                V("Rate") = CDec(Format(Val(.Items(I1).SubItems(34).Text), "0.00"))

                V("Categorycode") = Trim(.Items(I1).SubItems(35).Text)

                ' Others is always 0 for rows saved here, whatever the grid held.
                V("Others") = 0

                V("Amount") = CDec(Format(Val(.Items(I1).SubItems(36).Text), "0.00"))

                V("TaxPer") = CDec(Format(Val(.Items(I1).SubItems(37).Text), "0.00"))

                V("Tax") = CDec(Format(Val(.Items(I1).SubItems(38).Text), "0.00"))

                V("Total") = CDec(Format(Val(.Items(I1).SubItems(39).Text), "0.00"))

                V("Grate") = CDec(Format(Val(.Items(I1).SubItems(40).Text), "0.00"))

                V("Srate") = CDec(Format(Val(.Items(I1).SubItems(41).Text), "0.00"))

                ' Metal keeps only the first character of the column text. For example, "GOLD" is
                ' stored as "G", and an empty cell as an empty string.
                V("Metal") = Mid(Trim(.Items(I1).SubItems(42).Text), 1, 1)

                V("SEstNo") = Val(.Items(I1).SubItems(43).Text)

                V("RefNo") = j

                V("TCusCode") = CusCode

                V("RecIssNo") = k
                'RectNo

                V("SerNo") = i

                V("YearControl") = YearNo & ""

                V("Node_Id") = ConSet.Node_ID & ""

                ' The counter and branch combos show a name, padding, a backtick and then the
                ' code. Mid from just after the first backtick keeps the code: "MAIN   `3" gives
                ' "3". With no backtick, InStr returns 0 and the whole text is used.
                V("CashCounterCode") = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))

                ' Branch goes through Val, so a non-numeric tail after the backtick is stored as
                ' 0, while CashCounterCode above keeps its text.
                V("Branch") = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))

                V("ProjectCode") = 4

                V("upStaff") = Val(lblUserCode.Text)

                ' The stamp date has no time part. The time is built from unpadded parts, so
                ' 9:05:07 is stored as "9:5:7".
                V("updated") = Now.Date

                V("uptime") = Now.Hour & ":" & Now.Minute & ":" & Now.Second

                V("TaxType") = Trim(CboTaxType.Text)

                ' Rows start with edi and de set to N. FillSR's stone lookup leaves out rows whose
                ' de is 'Y'.
                V("edi") = "N"

                V("de") = "N"


                V("Release") = Trim(ConSet.TimeCaption)

                If Trim(StrDueDate) <> "" And Trim(CboOnlineType.Text) = "ORDER BOOKING" And Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                    V("DueDate") = Trim(StrDueDate)
                End If

                ' EntryPoint marks every row written here as ORDER DELIVERY, on both the line
                ' table and the stone table.
                V("EntryPoint") = "ORDER DELIVERY"

                V("BillRemarks") = ""

                V("DiscRemarks") = Trim(DiscReason)

                ' Which list is being walked decides the direction, so receipts and issues share
                ' the rest of the row layout.
                V("RecIss") = IIf(Lst Is LstPurchase, "R", "I")

                ' The insert runs on TranCmd and so inside TTran. If it fails, control goes to
                ' ErrHand and every row already inserted by this save is undone together with the
                ' counter update.
                SKInsertRow(TranCmd, "EstSales", V)

            Next
        End With
        Next
        'StoneTransactions
        Dim I2 As Integer

        ' Stone rows use a different column layout from the line lists. For example, 3 and 4 are
        ' the parent ProCode and SubCode, 5 the pieces, 6 the gross weight, and 9 and 10 the stone
        ' product in combo form.
        For Each Lst As ListView In {LstStone, LstPurStone}
        With Lst
            For I2 = 0 To .Items.Count - 1
                Dim V As New Dictionary(Of String, Object)
                V("CusCode") = 0

                V("RDate") = DtpBillDate.Value.Date

                V("BillDate") = DtpBillDate.Value.Date

                V("EstDate") = DtpBillDate.Value.Date

                V("BillNo") = Trim(StrBillNo)

                ' On stone rows, TagID comes from column 1 and the numeric TagNo from column 35,
                ' whereas the line lists take TagNo from column 1.
                V("TagID") = Trim(.Items(I2).SubItems(1).Text)

                V("Home") = Val(.Items(I2).SubItems(2).Text) & ""

                ' Metal weights and every charge column are stored as 0 on stone rows. A stone's
                ' own weight travels in GrsWeight and the DiaStnWt columns instead.
                V("Weight") = 0

                V("LessWeight") = 0

                V("NetWeight") = 0

                V("Pieces") = CDec(Format(Val(.Items(I2).SubItems(5).Text), "0.0"))

                'Grs Weightfield n r writing stonetransql only
                V("GrsWeight") = CDec(Format(Val(.Items(I2).SubItems(6).Text), "0.000"))

                V("Wastage") = 0

                V("Makcharge") = 0

                V("HM") = 0

                V("ProCode") = Val(.Items(I2).SubItems(3).Text)

                V("SubCode") = Val(.Items(I2).SubItems(4).Text)

                ' Columns 9 and 10 hold the stone product and sub-product as name, padding,
                ' backtick and code. FillSR builds exactly this form when it reloads stones, so a
                ' reloaded stone saves back with the same codes.
                V("StoneProCode") = Val(Trim(Mid(.Items(I2).SubItems(9).Text, InStr(Trim(.Items(I2).SubItems(9).Text), "`") + 1)))

                V("StoneSubCode") = Val(Trim(Mid(.Items(I2).SubItems(10).Text, InStr(Trim(.Items(I2).SubItems(10).Text), "`") + 1)))

                V("StoneTax") = 0

                V("DiamondTax") = 0

                ' Counter, SizeCode, TagType and their stone twins sit in columns 27–31, out of
                ' order relative to the names. Each index here has to match the stone list's
                ' layout.
                V("Counter") = Val(.Items(I2).SubItems(27).Text)

                V("StoneLine") = Val(.Items(I2).SubItems(13).Text)
                'stoneline
                V("RateId") = 0

                V("TagType") = Val(.Items(I2).SubItems(30).Text)

                V("SizeCode") = Val(.Items(I2).SubItems(28).Text)

                V("StTagType") = Val(.Items(I2).SubItems(31).Text)

                V("StSizeCode") = Val(.Items(I2).SubItems(29).Text)  'stonesizecode

                V("DealerTagID") = Trim(.Items(I2).SubItems(32).Text)

                V("Remarks") = Trim(.Items(I2).SubItems(33).Text)

                V("Maker") = Val(Trim(.Items(I2).SubItems(34).Text))

                V("TagNo") = Val(Trim(.Items(I2).SubItems(35).Text))

                V("Certificate") = UCase(Trim(.Items(I2).SubItems(36).Text))

                V("PC") = CDec(Format(Val(.Items(I2).SubItems(37).Text), "0.00"))

                V("Discount") = Val(.Items(I2).SubItems(41).Text)

                V("CDiscPer") = Val(DiscPer)

                V("AmtBeforeDisc") = Val(.Items(I2).SubItems(42).Text)

                V("TaxBeforeDisc") = Val(.Items(I2).SubItems(43).Text)

                V("TotalBeforeDisc") = Val(.Items(I2).SubItems(44).Text)

                V("SalesMan") = Val(.Items(I2).SubItems(11).Text)

                V("MCfix") = 0

                V("MCgm") = 0

                V("MCpcs") = 0

                V("MCper") = 0

                V("HMfix") = 0

                V("HMgm") = 0

                V("HMpcs") = 0

                V("HMper") = 0

                V("Wasfix") = 0

                V("Wasgm") = 0

                V("Waspcs") = 0

                V("Wasper") = 0

                V("StoneWt") = 0

                V("DiamondWt") = 0

                V("StoneAmt") = 0

                V("DiamondAmt") = 0

                V("Purity") = 0

                V("PureWeight") = 0

                ' Rate, Amount and the tax figures come from columns 7, 8 and 16–18, the same
                ' places FillSR fills when it reloads stones.
                V("Rate") = CDec(Format(Val(.Items(I2).SubItems(7).Text), "0.00"))

                V("Categorycode") = Trim(.Items(I2).SubItems(15).Text)

                V("Others") = 0

                V("Amount") = CDec(Format(Val(.Items(I2).SubItems(8).Text), "0.00"))

                V("TaxPer") = CDec(Format(Val(.Items(I2).SubItems(16).Text), "0.00"))

                V("Tax") = CDec(Format(Val(.Items(I2).SubItems(17).Text), "0.00"))

                V("Total") = CDec(Format(Val(.Items(I2).SubItems(18).Text), "0.00"))

                V("Grate") = 0

                V("Srate") = 0

                ' Metal and DiaStone both take the first character of column 14, so the two fields
                ' always hold the same letter on stone rows.
                V("Metal") = Mid(Trim(.Items(I2).SubItems(14).Text), 1, 1)

                V("DiaStone") = Mid(Trim(.Items(I2).SubItems(14).Text), 1, 1)

                ' StoneCalc decides how the slip prints a stone: P by pieces, C by carat, and G by
                ' gram weight.
                V("StoneCalc") = Trim(.Items(I2).SubItems(12).Text)
                'stonecalc

                V("BillType") = Trim(.Items(I2).SubItems(19).Text)

                V("OpenCloseSet") = Trim(.Items(I2).SubItems(24).Text)

                V("DiaStnWt") = CDec(Format(Val(.Items(I2).SubItems(21).Text), "0.000"))

                V("DiaStnWtCt") = CDec(Format(Val(.Items(I2).SubItems(22).Text), "0.000"))

                V("DiaStnWtGm") = CDec(Format(Val(.Items(I2).SubItems(23).Text), "0.000"))

                V("SalesCode") = Val(.Items(I2).SubItems(25).Text)

                V("STaxCode") = Val(.Items(I2).SubItems(26).Text)

                V("RefNo") = j

                V("TCusCode") = CusCode

                V("RecIssNo") = k
                'RectNo

                V("SerNo") = i


                V("YearControl") = YearNo & ""

                V("Node_Id") = ConSet.Node_ID & ""

                V("CashCounterCode") = Trim(Mid(CboCashCounter.Text, InStr(Trim(CboCashCounter.Text), "`") + 1))

                V("Branch") = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))

                V("ProjectCode") = 4

                V("upStaff") = Val(lblUserCode.Text)

                V("updated") = Now.Date

                V("uptime") = Now.Hour & ":" & Now.Minute & ":" & Now.Second

                V("TaxType") = Trim(CboTaxType.Text)

                V("edi") = "N"

                V("de") = "N"

                'Expected Release Date Update
                If Trim(StrDueDate) <> "" And Trim(CboOnlineType.Text) = "ORDER BOOKING" And Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
                    V("DueDate") = Trim(StrDueDate)
                End If
                V("Release") = Trim(ConSet.TimeCaption)


                V("EntryPoint") = "ORDER DELIVERY"

                V("BillRemarks") = ""

                V("DiscRemarks") = Trim(DiscReason)

                ' Stones in LstPurStone are stored as received (R) and those in LstStone as issued
                ' (I). FillSR reloads only issued stones.
                V("RecIss") = IIf(Lst Is LstPurStone, "R", "I")

                SKInsertRow(TranCmd, "EstSalesStone", V)

            Next
        End With
        Next

        ' The commit happens only after all four lists have been inserted, so a save either stores
        ' the whole estimate or none of it.
        TTran.Commit()
        TranCon.Close()
        ' Whether or not the user asks to print, save ends by clicking RadioNew.
        If MsgBox("Saved Order Estimate No  " & k & "  Print", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxSetForeground, "S.Solsatro") = MsgBoxResult.Yes Then
            ' SupSalPrint.txt is rewritten on every print, because Output mode truncates the file.
            ' Its five key/value lines name the estimate just saved: RefNo 0 (matching the stored
            ' rows), the new RecIssNo, bill type I, the year and the bill date.
            FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & 0)
            PrintLine(1, "RecIssNo" & Space(4) & ":" & k)
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(YearNo))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DtpBillDate.Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' ViewShowTF is set only for the ViewShow and RecPrint calls that follow, in that
            ' order, and is cleared afterwards.
            ViewShowTF = True
            ViewShow()
            RecPrint()
            ViewShowTF = False
        End If
        RadioNew.PerformClick()
        Exit Sub

' The handler rolls back only when M shows a transaction was begun. It then shows and clears the
' error text, so nothing after the failing step runs.
ErrHand:
        If M = 1 Then TTran.Rollback()
        MsgBox(Err.Description)
        Err.Description = ""
    End Sub

    ''' <summary>
    ''' Loads the ticked estimate line (MsfSRDetails, by Rno in EstSales) into the return grid, with
    ''' its stones.
    ''' </summary>
    Private Sub FillSR()
        ' The line counter rises before any check, so an early exit below still uses up a number.
        ' The row that is added records this value in both column 13 and column 76.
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

        ' The salesman's short name is looked up in the MAINDB operator table by a correlated
        ' subquery. A null SalesMan is compared as 0.
        str = "Select (Select top 1 Oper_ShName from " & MAINDB & ".dbo.Operator with (nolock) where Oper_Code=isnull(D.SalesMan,0)) OperShName,* from EstSales D where Rno=@Rno"
        ' The line is found by the Rno in the current MsfSRDetails row. An empty cell gives Rno 0.
        MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
        If MRd.Read Then
            strBillNo = MRd("BillNo") & ""
            strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
            dblSRefNo = MRd("RefNo") & ""
            iStoneLine = MRd("StoneLine") & ""

            ' The product combo is filled with the single product that owns the line's SubCode,
            ' and the first entry is selected. If nothing comes back, the method stops before the
            ' return grid is touched.
            CboProName = SKFillCombo1(CboProName, "Select ProName Name,ProCode Code from Product with (nolock) where ProCode=(select top 1 ProCode from SubProduct with (nolock) where SubCode=@SubCode)", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            If CboProName.Items.Count > 0 Then
                CboProName.Text = CboProName.Items(0)
            Else
                MsgBox("Invalid Product Name")
                Exit Sub
            End If

            CboSubProName = SKFillCombo1(CboSubProName, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where SubCode=@SubCode", MainCon, "", 1, "@SubCode", Val(MRd("SubCode") & ""))
            If CboSubProName.Items.Count > 0 Then
                CboSubProName.Text = CboSubProName.Items(0)
            Else
                MsgBox("Invalid Product Names")
                Exit Sub
            End If

            ' StoneLine rises once per line loaded. SalesCode and STaxCode are reset so that a
            ' category lacking the accounts fails the checks below instead of keeping an earlier
            ' line's codes.
            StoneLine = StoneLine + 1
            SalesCode = 0
            STaxCode = 0
            str = "Select * from Category with (nolock) where Categorycode=(Select Category from Product with (nolock) where Procode=@ProCode)"
            ' The product code is read back from the combo text after its backtick, in the same
            ' name, padding, backtick and code form as the other combos.
            ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            If ros.Read Then
                ' The transaction type is set to SALES RETURN just before the branch chain. The
                ' chain therefore takes the SALES RETURN branch here and uses SalReturnCode and
                ' SalRetTaxCode.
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
                CategoryCode = Trim(ros("CategoryCode") & "")
            End If
            ' Each of these three checks stops before a row is added to MsfSR. A null account
            ' column leaves its code at 0 and so fails its check.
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
            ' A new last row is appended and made current. The rest of the method writes into it,
            ' and the column numbers are the ones FillValidate reads back from MsfSA.
            With MsfSR
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 1) = Trim(MRd("TagID") & "")
                .Item(.Row, 2) = Trim(MRd("Home") & "")
                ' Zero weights are shown as a bare 0, while other weights get three decimals. For
                ' example, 12.5 shows as "12.500".
                .Item(.Row, 3) = IIf(Val(MRd("Weight") & "") = 0, 0, Format(Val(MRd("Weight") & ""), "0.000"))
                .Item(.Row, 4) = IIf(Val(MRd("LessWeight") & "") = 0, 0, Format(Val(MRd("LessWeight") & ""), "0.000"))
                .Item(.Row, 5) = IIf(Val(MRd("NetWeight") & "") = 0, 0, Format(Val(MRd("NetWeight") & ""), "0.000"))
                .Item(.Row, 6) = IIf(Val(MRd("Pieces") & "") = 0, 0, Val(MRd("Pieces") & ""))
                .Item(.Row, 7) = IIf(Val(MRd("Wastage") & "") = 0, 0, Format(Val(MRd("Wastage") & ""), "0.000"))
                .Item(.Row, 8) = IIf(Val(MRd("makcharge") & "") = 0, 0, Format(Val(MRd("makcharge") & ""), "0.00"))
                .Item(.Row, 9) = IIf(Val(MRd("HM") & "") = 0, 0, Format(Val(MRd("HM") & ""), "0.00"))
                .Item(.Row, 10) = Trim(CboProName.Text)

                ' Columns 81–94 keep raw, unformatted copies of pieces, weights, amounts and tax.
                ' FillValidate reads these after the formatted columns 3–39, so these are the
                ' values it ends up with.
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
                ' The same line number goes in column 13 and column 76. FillValidate matches a
                ' stone to its row by comparing the stone's sub-item 13 with column 76.
                .Item(.Row, 13) = IntLineSet
                .Item(.Row, 14) = Format(Val(MRd("RateID") & ""), "0.00")
                .Item(.Row, 15) = Val(MRd("TagType") & "")
                .Item(.Row, 16) = Val(MRd("SalesMan") & "")
                .Item(.Row, 17) = Val(MRd("SizeCode") & "")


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

                str = "Select * from Product with (nolock) where Procode=@ProCode"
                ros = SKReader(str, MainCon, "@ProCode", Val(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                If ros.Read Then
                    ' If the product row has no Metal, the column gets "T". If the product is not
                    ' found at all, column 42 is left as it was.
                    If Not ros("Metal") Is DBNull.Value Then .Item(.Row, 42) = UCase(Trim(ros("Metal"))) Else .Item(.Row, 42) = "T"
                End If

                .Item(.Row, 43) = Format(Val(MRd("StoneTax") & ""), "0.00")
                .Item(.Row, 44) = Format(Val(MRd("DiamondTax") & ""), "0.00")
                ' Columns 45 and 46 mark the row as bill type SR with direction R.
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

                .Item(.Row, 55) = UCase(Trim(MRd("OpenCloseSet") & ""))
                .Item(.Row, 56) = SalesCode
                .Item(.Row, 57) = STaxCode
                .Item(.Row, 58) = Trim(MRd("DealerTagID") & "")
                ' The label shows SerNo when it is non-zero and RecIssNo otherwise, followed by
                ' the date. Lines written by save have SerNo 0, so they show their estimate
                ' number, for example "BillNo : 43, Date : 05/Jan/2024".
                .Item(.Row, 59) = "BillNo : " & IIf(Val(MRd("SerNo") & "") = 0, Trim(MRd("RecIssNo") & ""), Trim(MRd("SerNo") & "")) & ", Date : " & Format(MRd("RDate"), "dd/MMM/yyyy")

                .Item(.Row, 70) = Val(MRd("DiamondPcs") & "")
                .Item(.Row, 71) = Val(MRd("StonePcs") & "")
                .Item(.Row, 72) = Val(MRd("Maker") & "")
                .Item(.Row, 73) = Val(MRd("TagNo") & "")
                .Item(.Row, 74) = UCase(Trim(MRd("Certificate") & ""))
                .Item(.Row, 75) = Val(MRd("PC") & "")
                .Item(.Row, 76) = IntLineSet
                .Item(.Row, 79) = ""

                .Item(.Row, 95) = Val(MRd("SalesMan") & "")
                .Item(.Row, 97) = Trim(MRd("OperShName") & "")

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

            ' MRd is reused for the SubProduct lookup that supplies the short name in column 80.
            ' The EstSales row has already been fully read into the grid by this point.
            str = "select * from SubProduct with (nolock) where SubCode=@SubCode"
            MRd = SKReader(str, MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If MRd.Read Then
                MsfSR.Item(MsfSR.Row, 80) = Trim(MRd("SubShName") & "")
            End If
            ' clea and calc1 run only after the row has been filled, and only when an EstSales
            ' line was found.
            clea()
            calc1()
        End If

        ' If Rno matched no EstSales line, the bill number is still empty, so the same Rno is
        ' tried in EstSalesStone. That covers a stone that was saved without a metal line.
        If Trim(strBillNo) = "" Then
            str = "Select * from EstSalesStone where Rno=@Rno"
            MRd = SKReader(str, TranCon, "@Rno", Val(MsfSRDetails.Item(MsfSRDetails.Row, "Rno") & ""))
            If MRd.Read Then
                strBillNo = MRd("BillNo") & ""
                strBillDate = Format(MRd("RDate"), "dd/MMM/yyyy")
                dblSRefNo = MRd("RefNo") & ""
                iStoneLine = MRd("StoneLine") & ""
            End If
        End If

        ' Stones are loaded only when a bill number came from one of the two tables. Otherwise the
        ' user is told the stone data is invalid.
        If Trim(strBillNo) <> "" Then
            ' Stones must match the bill number, RefNo, date and StoneLine, must be issued ('I'),
            ' and must not have de set to 'Y'. Null RefNo and StoneLine are compared as 0. The
            ' date goes in as its dd/MMM/yyyy string.
            str = "select P.ProName,P.Metal,(Select SubProName from " & MAINDB & ".dbo.SubProduct with (nolock) where Procode=E.StoneProcode and SubCode=E.StoneSubCode)SubProName,(Select ProName from " & MAINDB & ".dbo.Product with (nolock) where Procode=E.StoneProcode) ProName," & _
                    "E.* from EstSalesStone E inner join " & MAINDB & ".dbo.Product P on P.Procode=E.StoneProCode " & _
                    "where BillNo=@BillNo  and isnull(RefNo,0)=@RefNo and " & _
                    "RDate=@RDate  and RecIss='I' and isnull(StoneLine,0)=@StoneLine  and isnull(de,'')<>'Y' "
            ros = SKReader(str, TranCon, "@BillNo", strBillNo, "@RefNo", Val(dblSRefNo), "@RDate", strBillDate, "@StoneLine", Val(iStoneLine))
            ' r counts the stones added. It is set back to 0 before each load.
            r = 0
            While ros.Read
                ' The customer, due date and order number are each taken from the first stone that
                ' has a non-empty value, and are not overwritten after that.
                If Val(cuscode) = 0 Then cuscode = Val(ros("Tcuscode") & "")
                If Trim(StrDueDate) = "" Then
                    ' A due date is reformatted to dd/MMM/yyyy only when the stored value is not
                    ' empty, so a null stays "".
                    StrDueDate = Trim(ros("DueDate") & "")
                    If Trim(StrDueDate) <> "" Then
                        StrDueDate = Format(ros("duedate"), "dd/MMM/yyyy")
                    End If
                End If
                If Trim(OrderNo) = "" Then OrderNo = Trim(ros("OrderNo") & "")
                ' Stones are appended to the receipt stone list. The number passed to SubItems.Add
                ' is only initial text, replaced at once by the assigned Text, so Add(n) lands at
                ' index n+1 (index 0 is the item text). For example, Add(8) becomes SubItems(9),
                ' which save parses as StoneProCode.
                With LstPurStone
                    .Items.Add(.Items.Count + 1)
                    str1 = ""
                    If Not ros("TagNo") Is System.DBNull.Value Then str1 = ros("TagNo")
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
                    ' The stone product is stored as name, 100 spaces, backtick and code. Trim
                    ' only clears the ends, so save can still find the code after the backtick.
                    If Not ros("StoneProcode") Is System.DBNull.Value Then str1 = ros("ProName") & Space(100) & "`" & ros("stoneProcode")
                    .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(str1)

                    str1 = ""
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
                    ' This column always gets SR, whatever the stored bill type was.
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
                    ' The label follows the same SerNo-or-RecIssNo rule as column 59 of the return
                    ' grid.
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

                    .Items(.Items.Count - 1).SubItems.Add(40).Text = ""
                    ' The before-discount columns are copies of the stone's own figures. Index 42
                    ' takes Amount from SubItems(8), 43 takes Tax from SubItems(17) and 44 takes
                    ' Total from SubItems(18), and save stores them as AmtBeforeDisc,
                    ' TaxBeforeDisc and TotalBeforeDisc. The discount at index 41 is left empty.
                    .Items(.Items.Count - 1).SubItems.Add(41).Text = .Items(.Items.Count - 1).SubItems(8).Text
                    .Items(.Items.Count - 1).SubItems.Add(42).Text = .Items(.Items.Count - 1).SubItems(17).Text
                    .Items(.Items.Count - 1).SubItems.Add(43).Text = .Items(.Items.Count - 1).SubItems(18).Text
                    str1 = ""

                    If Not ros("SEstNo") Is System.DBNull.Value Then str1 = ros("SEstNo")
                    .Items(.Items.Count - 1).SubItems.Add(44).Text = Val(str1)
                    str1 = ""
                End With
                r = r + 1
            End While
        Else
            MsgBox("Invalid Data in Stone")
        End If

    End Sub

    ''' <summary>
    ''' The wastage, making and hallmark rates of the FIXWASTAGE head for the item's net weight.
    ''' </summary>
    Private Sub FillWastate()
        Dim SqlStr As String
        Dim rsWast As SqlDataReader
        ' StrRateMode and PlusRate are cleared first, so any early exit leaves no rate mode or
        ' rate addition from a previous item.
        StrRateMode = False
        Dim FixCusCode As Double = 0
        PlusRate = 0
        ' The rate bands belong to the account head named FIXWASTAGE. If that head is missing, the
        ' whole method does nothing. If its code is zero, the user is told to create the head and
        ' the method stops.
        rsWast = SKDATA("select * from customer with (nolock) where cusname='FIXWASTAGE'", MainCon)
        If rsWast.Read = True Then
            If rsWast.Item("CusCode") IsNot DBNull.Value Then FixCusCode = Val(rsWast.Item("cuscode"))
            If Val(FixCusCode) = 0 Then MsgBox("Create First this Head " & "FIXWASTAGE" & " in AcHeadMaster ") : Exit Sub
            ' For the listed company codes, a taggable sub-product with a tag number already
            ' entered keeps its current rates and the method returns here. The boxes below are not
            ' cleared in that case.
            rsWast = SKReader("Select * from SubProduct with (nolock) where SubCode=@SubCode and isnull(Taged,'')<>'N'", MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If rsWast.Read = True Then
                If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                    If Trim(TxtTagNo.Text) <> "" Then Exit Sub
                End If
            End If
            ' SubProductWiseWastage decides whether the bands are keyed by sub-product or by
            ' product. The net weight is rounded to three decimals and matched inclusively between
            ' FromWeight and ToWeight. For example, 8.4567 becomes 8.457 and falls in a 5–10 band.
            If SubProductWiseWastage = True Then
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and subcode=@SubCode "
                rsWast = SKReader(SqlStr, MainCon, "@CusCode", Val(FixCusCode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            Else
                SqlStr = "select * from HmMcWastage where isnull(de,'')<>'Y' and cuscode=@CusCode and @NetWt between fromweight and ToWeight and Procode=@ProCode "
                rsWast = SKReader(SqlStr, MainCon, "@CusCode", Val(FixCusCode), "@NetWt", CDec(Format(Val(TxtNetWt.Text), "0.000")), "@ProCode", Val(ProCode))
            End If

            ' All twelve rate boxes are emptied and hidden before the band is applied. Only the
            ' head chosen for each charge is shown again.
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
            TxtWasgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
            TxtMCgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
            TxtHMgm.Text = ""
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            If rsWast.Read = True Then
                If rsWast.Item("Rate") IsNot DBNull.Value Then TxtRateId.Text = Format(Val(rsWast.Item("Rate")), "0.00")
                ' A band rate above zero switches on StrRateMode. FillValidate then leaves the
                ' metal weight times rate out of the sale amount.
                If Val(rsWast.Item("Rate") & "") > 0 Then StrRateMode = True
                ' The gram, piece and fixed wastage figures are rounded to two decimals and then
                ' shown with three. For example, 1.2345 becomes "1.23" and is shown as "1.230".
                If rsWast.Item("WasGm") IsNot DBNull.Value Then TxtWasgm.Text = Format(Val(Format(Val(rsWast.Item("wasgm")), "0.00")), "0.000")
                If rsWast.Item("Waspcs") IsNot DBNull.Value Then TxtWasPcs.Text = Format(Val(Format(Val(rsWast.Item("waspcs")), "0.00")), "0.000")
                If rsWast.Item("Wasper") IsNot DBNull.Value Then TxtWasPer.Text = Format(Val(rsWast.Item("wasper")), "0.00")
                If rsWast.Item("Wasfix") IsNot DBNull.Value Then TxtWasFix.Text = Format(Val(Format(Val(rsWast.Item("wasfix")), "0.00")), "0.000")
                If rsWast.Item("MCGm") IsNot DBNull.Value Then TxtMCgm.Text = Format(Val(rsWast.Item("MCgm")), "0.00")
                If rsWast.Item("MCpcs") IsNot DBNull.Value Then TxtMCpcs.Text = Format(Val(rsWast.Item("MCpcs")), "0.00")
                If rsWast.Item("MCper") IsNot DBNull.Value Then TxtMCper.Text = Format(Val(rsWast.Item("MCper")), "0.00")
                If rsWast.Item("MCfix") IsNot DBNull.Value Then TxtMCfix.Text = Format(Val(rsWast.Item("MCfix")), "0.00")
                If rsWast.Item("HMGm") IsNot DBNull.Value Then TxtHMgm.Text = Format(Val(rsWast.Item("HMgm")), "0.00")
                If rsWast.Item("HMpcs") IsNot DBNull.Value Then TxtHMpcs.Text = Format(Val(rsWast.Item("HMpcs")), "0.00")
                If rsWast.Item("HMper") IsNot DBNull.Value Then TxtHMper.Text = Format(Val(rsWast.Item("HMper")), "0.00")
                If rsWast.Item("HMfix") IsNot DBNull.Value Then TxtHMfix.Text = Format(Val(rsWast.Item("HMfix")), "0.00")
                ' RatePlus is kept in PlusRate, which FillValidate adds to the metal rate after
                ' reading the day's rate.
                If rsWast.Item("RatePlus") IsNot DBNull.Value Then PlusRate = Format(Val(rsWast.Item("RatePlus")), "0.00")

                ' Zero figures are blanked so that the Val checks below treat them as unset.
                TxtWasgm.Text = IIf(Val(TxtWasgm.Text) = 0, "", Format(Val(TxtWasgm.Text), "0.000"))
                TxtWasPcs.Text = IIf(Val(TxtWasPcs.Text) = 0, "", Format(Val(TxtWasPcs.Text), "0.000"))
                TxtWasPer.Text = IIf(Val(TxtWasPer.Text) = 0, "", Format(Val(TxtWasPer.Text), "0.00"))
                TxtWasFix.Text = IIf(Val(TxtWasFix.Text) = 0, "", Format(Val(TxtWasFix.Text), "0.000"))
                TxtMCgm.Text = IIf(Val(TxtMCgm.Text) = 0, "", Format(Val(TxtMCgm.Text), "0.00"))
                TxtMCpcs.Text = IIf(Val(TxtMCpcs.Text) = 0, "", Format(Val(TxtMCpcs.Text), "0.00"))
                TxtMCper.Text = IIf(Val(TxtMCper.Text) = 0, "", Format(Val(TxtMCper.Text), "0.00"))
                TxtMCfix.Text = IIf(Val(TxtMCfix.Text) = 0, "", Format(Val(TxtMCfix.Text), "0.00"))
                TxtHMgm.Text = IIf(Val(TxtHMgm.Text) = 0, "", Format(Val(TxtHMgm.Text), "0.00"))
                TxtHMpcs.Text = IIf(Val(TxtHMpcs.Text) = 0, "", Format(Val(TxtHMpcs.Text), "0.00"))
                TxtHMper.Text = IIf(Val(TxtHMper.Text) = 0, "", Format(Val(TxtHMper.Text), "0.00"))
                TxtHMfix.Text = IIf(Val(TxtHMfix.Text) = 0, "", Format(Val(TxtHMfix.Text), "0.00"))

                ' The first non-zero head in the order FIX, PCS, %, GM decides the combo and the
                ' single box shown. For example, HMfix 0 and HMpcs 25 give PCS. With none set, the
                ' combo shows NO and the fix box is shown.
                If Val(TxtHMfix.Text) > 0 Then
                    CboHm.Text = "FIX" : TxtHMfix.Visible = True
                ElseIf Val(TxtHMpcs.Text) > 0 Then
                    CboHm.Text = "PCS" : TxtHMpcs.Visible = True
                ElseIf Val(TxtHMper.Text) > 0 Then
                    CboHm.Text = "%" : TxtHMper.Visible = True
                ElseIf Val(TxtHMgm.Text) > 0 Then
                    CboHm.Text = "GM" : TxtHMgm.Visible = True
                Else
                    CboHm.Text = "NO" : TxtHMfix.Visible = True
                End If

                If Val(TxtMCfix.Text) > 0 Then
                    CboMC.Text = "FIX" : TxtMCfix.Visible = True
                ElseIf Val(TxtMCpcs.Text) > 0 Then
                    CboMC.Text = "PCS" : TxtMCpcs.Visible = True
                ElseIf Val(TxtMCper.Text) > 0 Then
                    CboMC.Text = "%" : TxtMCper.Visible = True
                ElseIf Val(TxtMCgm.Text) > 0 Then
                    CboMC.Text = "GM" : TxtMCgm.Visible = True
                Else
                    CboMC.Text = "NO" : TxtMCfix.Visible = True
                End If

                If Val(TxtWasFix.Text) > 0 Then
                    CboWas.Text = "FIX" : TxtWasFix.Visible = True
                ElseIf Val(TxtWasPcs.Text) > 0 Then
                    CboWas.Text = "PCS" : TxtWasPcs.Visible = True
                ElseIf Val(TxtWasPer.Text) > 0 Then
                    CboWas.Text = "%" : TxtWasPer.Visible = True
                ElseIf Val(TxtWasgm.Text) > 0 Then
                    CboWas.Text = "GM" : TxtWasgm.Visible = True
                Else
                    CboWas.Text = "NO" : TxtWasFix.Visible = True
                End If
            Else
                ' With no matching band, only the fix boxes are shown and focus goes to the
                ' wastage combo so the user can enter rates.
                TxtWasFix.Visible = True : TxtMCfix.Visible = True : TxtHMfix.Visible = True
                CboWas.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the current MsfSA row back into the edit boxes. Its stones move from LstStone into
    ''' LstSt, the rates are refreshed from FillWastate and the day's metal rate, and wastage,
    ''' making, hallmark and amounts are recomputed before FillSA.
    ''' </summary>
    Private Sub FillValidate()
        Dim j As Integer
        Dim i As Integer
        Dim blnLastline As Boolean = False
' After each stone is removed, the scan restarts from the top, because RemoveAt shifts later
' stones down one place. For example, if stones 0 and 1 both match, removing 0 moves the second
' one to index 0.
first_point:
        For j = 0 To LstStone.Items.Count - 1
            blnLastline = False
            i = MsfSA.Row
            ' A stone belongs to the row when its sub-item 13 equals the row's column 76. That
            ' pairing is written by FillSR and used again when stones are saved.
            If Val(LstStone.Items(j).SubItems(13).Text) = Val(MsfSA.Item(i, 76) & "") Then
                LstSt.Items.Add(LstSt.Items.Count + 1)
                ' The copy keeps positions for the first twelve sub-items and puts the current
                ' IntLineSet at index 13. It then takes 14–18 as they are, moves 21–24 down to
                ' 19–22, sets 23 and 24 to 0, and moves 27–37 to 25–35. IntLineSet is only
                ' reloaded from the row after this loop.
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(j).SubItems(1).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(j).SubItems(2).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(j).SubItems(3).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(j).SubItems(4).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(j).SubItems(5).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(j).SubItems(6).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(j).SubItems(7).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(j).SubItems(8).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(j).SubItems(9).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(j).SubItems(10).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(j).SubItems(11).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(j).SubItems(12).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = IntLineSet
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(j).SubItems(14).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(j).SubItems(15).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(j).SubItems(16).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(j).SubItems(17).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(j).SubItems(18).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(j).SubItems(21).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(j).SubItems(22).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = Trim(LstStone.Items(j).SubItems(23).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(j).SubItems(24).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = 0
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(j).SubItems(27).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(j).SubItems(28).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(j).SubItems(29).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(j).SubItems(30).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(j).SubItems(31).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(j).SubItems(32).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(j).SubItems(33).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(j).SubItems(34).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(j).SubItems(35).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(j).SubItems(36).Text)
                LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(j).SubItems(37).Text)
                LstStone.Items.RemoveAt(j)
                GoTo first_point
            End If
        Next
        With MsfSA
            TxtTagNo.Text = Trim(.Item(.Row, 1) & "")
            TxtGrsWt.Text = Trim(.Item(.Row, 3) & "")
            TxtLessWt.Text = Trim(.Item(.Row, 4) & "")
            TxtNetWt.Text = Trim(.Item(.Row, 5) & "")
            TxtPcs.Text = Trim(.Item(.Row, 6) & "")
            Wastage = Val(.Item(.Row, 7) & "")
            Mc = Val(.Item(.Row, 8) & "")
            HM = Val(.Item(.Row, 9) & "")
            CboProName.Text = Trim(.Item(.Row, 10) & "")
            CboSubProName.Text = Trim(.Item(.Row, 11) & "")
            CounterCode = Val(.Item(.Row, 12) & "")
            StoneLine = Val(.Item(.Row, 13) & "")
            TxtRateId.Text = Val(.Item(.Row, 14))
            TxtSalManCodeS.Text = Trim(.Item(.Row, 16) & "")
            ' The size combo is refilled with the single size named by column 17, and it is left
            ' empty when that code matches nothing.
            CboSize = conset.SKFillCombo1(CboSize, "Select SizeName Name,SizeCode Code from SizeMaster with (nolock) where SizeCode=@SizeCode", conset.MainCon, "", 1, "@SizeCode", Val(.Item(.Row, 17) & ""))
            If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
            TxtMCfix.Text = Val(.Item(.Row, 18) & "")
            TxtMCgm.Text = Val(.Item(.Row, 19) & "")
            TxtMCpcs.Text = Val(.Item(.Row, 20) & "")
            TxtMCper.Text = Val(.Item(.Row, 21) & "")
            TxtHMfix.Text = Val(.Item(.Row, 22) & "")
            TxtHMgm.Text = Val(.Item(.Row, 23) & "")
            TxtHMpcs.Text = Val(.Item(.Row, 24) & "")
            TxtHMper.Text = Val(.Item(.Row, 25) & "")
            TxtWasFix.Text = Val(.Item(.Row, 26) & "")
            TxtWasgm.Text = Val(.Item(.Row, 27) & "")
            TxtWasPcs.Text = Val(.Item(.Row, 28) & "")
            TxtWasPer.Text = Val(.Item(.Row, 29) & "")
            TxtTotStWt.Text = Val(.Item(.Row, 30) & "")
            TxtTotDiaWt.Text = Val(.Item(.Row, 31) & "")
            TxtRate.Text = Val(.Item(.Row, 34) & "")
            CategoryCode = Trim(.Item(.Row, 35) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 36) & "")
            Tax = Val(.Item(.Row, 37) & "")
            TxtTax.Text = Val(.Item(.Row, 38) & "")
            TxtTotal.Text = Val(.Item(.Row, 39) & "")
            If Val(.Item(.Row, 40)) > 0 Then TxtGoldRate.Text = Val(.Item(.Row, 40))
            If Val(.Item(.Row, 41)) > 0 Then TxtSilverRate.Text = Val(.Item(.Row, 41) & "")
            TxtStnTax.Text = Val(.Item(.Row, 43) & "")
            TxtDiaTax.Text = Val(.Item(.Row, 44) & "")
            TxtPurity.Text = Val(.Item(.Row, 47) & "")
            TxtTotDiaWtTot.Text = Val(.Item(.Row, 49) & "")
            TxtTotDiaWtCt.Text = Val(.Item(.Row, 50) & "")
            TxtTotDiaWtGm.Text = Val(.Item(.Row, 51) & "")
            TxtTotStWtTot.Text = Val(.Item(.Row, 52) & "")
            TxtTotStWtCt.Text = Val(.Item(.Row, 53) & "")
            TxtTotStWtGm.Text = Val(.Item(.Row, 54) & "")
            SalesCode = Val(.Item(.Row, 56) & "")
            STaxCode = Val(.Item(.Row, 57) & "")
            TxtDealerTagID.Text = Trim(.Item(.Row, 58) & "")
            TxtTagPcs.Text = Val(.Item(.Row, 60) & "")
            TxtTagGrsWt.Text = Val(.Item(.Row, 61) & "")
            TxtTagNetWt.Text = Val(.Item(.Row, 62) & "")
            TxtTagRateId.Text = Val(.Item(.Row, 63) & "")
            TxtTagDiaWt.Text = Val(.Item(.Row, 64) & "")
            TxtTagDiaAmt.Text = Val(.Item(.Row, 65) & "")
            TxtTagStWt.Text = Val(.Item(.Row, 66) & "")
            TxtTagStAmt.Text = Val(.Item(.Row, 67) & "")
            TxtTagDiaPcs.Text = Val(.Item(.Row, 68) & "")
            TxtTagStPcs.Text = Val(.Item(.Row, 69) & "")
            TxtDiamondPcs.Text = Val(.Item(.Row, 70) & "")
            TxtStonePcs.Text = Val(.Item(.Row, 71) & "")
            TxtMaker.Text = Val(.Item(.Row, 72) & "")
            Tag_No = Val(.Item(.Row, 73) & "")
            Certificate = Trim(.Item(.Row, 74) & "")
            PC = Val(.Item(.Row, 75) & "")
            '############# Incase of Purchase
            PurCostPRG = UCase(Trim(.Item(.Row, 105) & ""))
            PC = Val(.Item(.Row, 106) & "")
            PPurity = Val(.Item(.Row, 107) & "")
            PRate = Val(.Item(.Row, 108) & "")
            PWasPer = Val(.Item(.Row, 109) & "")
            PWasGm = Val(.Item(.Row, 110) & "")
            PWasFix = Val(.Item(.Row, 111) & "")
            PWasPcs = Val(.Item(.Row, 112) & "")
            PMCPer = Val(.Item(.Row, 113) & "")
            PMCGm = Val(.Item(.Row, 114) & "")
            PMCFix = Val(.Item(.Row, 115) & "")
            PMCPcs = Val(.Item(.Row, 116) & "")
            PHMPer = Val(.Item(.Row, 117) & "")
            PHMGm = Val(.Item(.Row, 118) & "")
            PHMFix = Val(.Item(.Row, 119) & "")
            PHMPcs = Val(.Item(.Row, 120) & "")

            ' The line number is restored from column 76, so stones added while editing this row
            ' pair with it.
            IntLineSet = Val(.Item(.Row, 76) & "")

            ' These columns overwrite the weights, rate, amount and tax read a few lines earlier
            ' with their raw copies. Column 92 replaces the amount just taken from column 90.
            TxtPcs.Text = Val(.Item(.Row, 81) & "")
            TxtGrsWt.Text = Val(.Item(.Row, 82) & "")
            TxtLessWt.Text = Val(.Item(.Row, 83) & "")
            TxtNetWt.Text = Val(.Item(.Row, 84) & "")
            TxtTotStAmt.Text = Val(.Item(.Row, 86) & "")
            TxtHM.Text = Val(.Item(.Row, 87) & "")
            TxtRate.Text = Val(.Item(.Row, 89) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 90) & "")
            TxtSalAmt.Text = Val(.Item(.Row, 92) & "")
            TxtTax.Text = Val(.Item(.Row, 93) & "")

            TxtTotal.Text = Val(.Item(.Row, 94) & "")

            ' The metal and category fields are cleared before the lookups, so a sub-product that
            ' is not found leaves them zero or empty instead of holding the previous item's
            ' values.
            Metal_code = 0
            MetalCode = ""
            StockTypeCode = 0
            ProCode = 0
            Purity = 0
            CategoryCode = ""

            ' ProCode is fetched first because FillWastate needs it when bands are keyed by
            ' product.
            RsCategory = conset.SKReader("select top 1 Procode from SubProduct D with (nolock) where subcode =@SubCode", conset.MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If RsCategory.Read Then ProCode = Val(RsCategory.Item("Procode") & "")
            RsCategory.Close()

            ' FillWastate must run before the calculations below, because it sets the rate boxes,
            ' StrRateMode and PlusRate that they use.
            FillWastate()

            Dim strSQL As String = ""
            strSQL = ""
            ' Each column follows Product to ProductGroup to StockGroup to StockType (and on to
            ' Metal), taking the first match at each step. The result gives the stock type, metal
            ' code, purity and category tax for one sub-product.
            strSQL = "Select " & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode)))StockTypeCode," & _
                        "(select top 1 MetalCode from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) MetalCode," & _
                        "(select top 1 Metal_Code from Metal with (nolock) where metal_code=(select top 1 Metal_Code from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))) Metal_Code," & _
                        "(select top 1 Purity from StockType with (nolock) where StockTypeCode=" & _
                        "(Select top 1 StockTypeCode from StockGroup with (nolock) where StockGroupCode=" & _
                        "(Select top 1 StockGroupCode from ProductGroup with (nolock) where ProductGroupCode=" & _
                        "(Select top 1 ProductGroupCode from Product with (nolock) where Procode=D.ProCode))))Purity,(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode) Category,(Select top 1 Tax from Category with (nolock) where CategoryCode=(Select top 1 Category from Product with (nolock) where ProCode=D.ProCode)) Tax,ProCode "
            strSQL = strSQL & " from SubProduct D with (nolock) where subcode =@SubCode"
            RsCategory = conset.SKReader(strSQL, conset.MainCon, "@SubCode", Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)))
            If RsCategory.Read Then
                If RsCategory.Item("metalcode") IsNot DBNull.Value Then MetalCode = RsCategory.Item("metalcode")
                If RsCategory.Item("metal_code") IsNot DBNull.Value Then Metal_code = Val(RsCategory.Item("metal_code") & "")
                If RsCategory.Item("StockTypeCode") IsNot DBNull.Value Then StockTypeCode = Val(RsCategory.Item("StockTypeCode") & "")
                If RsCategory.Item("ProCode") IsNot DBNull.Value Then ProCode = Val(RsCategory.Item("ProCode") & "")
                If RsCategory.Item("purity") IsNot DBNull.Value Then Purity = RsCategory.Item("Purity")
                If RsCategory.Item("Tax") IsNot DBNull.Value Then Tax = RsCategory.Item("Tax")
                If RsCategory.Item("Category") IsNot DBNull.Value Then CategoryCode = RsCategory.Item("Category")
                ' The selling rate comes from bullionJewel for the bill date and stock type. For
                ' the second group of company codes, products 1 and 25 are priced on stock type 26
                ' instead of their own.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRE0" Then
                    If Val(ProCode) = 1 Or Val(ProCode) = 25 Then
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), 26, "SRate")), "0.00")
                    Else
                        TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                    End If
                Else
                    TxtRate.Text = Format(Val(conset.bullionJewel(Format(DtpBillDate.Value, "dd/MMM/yyyy"), StockTypeCode, "SRate")), "0.00")
                End If

                ' A zero rate refuses the item unless the metal code is O.
                If Val(TxtRate.Text) = 0 And MetalCode <> "O" Then
                    MsgBox("Invalid Rate Master")
                    Exit Sub
                End If
                ' A fixed PlusRate takes precedence over PlusRatePer. For example, a rate of 5000
                ' with PlusRatePer 2 becomes 5100.00.
                If Val(PlusRate) <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(PlusRate), "0.00")
                ElseIf Val(PlusRatePer) <> 0 Then
                    TxtRate.Text = Format(Val(TxtRate.Text) + Val(Val(TxtRate.Text) * Val((Val(PlusRatePer) / 100))), "0.00")
                End If
                TxtPurity.Text = Purity
            Else
                TxtRate.Text = ""
            End If

            ' Percentage wastage is taken on gross or net weight according to ChkSalWasGrsWt.
            ' Without a percentage, the fixed, then per-gram, then per-piece figure applies. For
            ' example, net 10 at 12% gives 1.200.
            If Val(TxtWasPer.Text) <> 0 Then
                If ChkSalWasGrsWt.Checked = True Then
                    Wastage = Format(Val(Format(Val(Val(Val(TxtGrsWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                Else
                    Wastage = Format(Val(Format(Val(Val(Val(TxtNetWt.Text) * Val(TxtWasPer.Text)) / 100), "0.000")), "0.000")
                End If
            Else
                If Val(TxtWasFix.Text) <> 0 Then
                    Wastage = Format(Val(Format(Val(TxtWasFix.Text), "0.000")), "0.000")
                ElseIf Val(TxtWasgm.Text) <> 0 Then
                    If ChkSalWasGrsWt.Checked = True Then
                        Wastage = Format(Val(Format(Val(Val(TxtGrsWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                    Else
                        Wastage = Format(Val(Format(Val(Val(TxtNetWt.Text) * Val(TxtWasgm.Text)), "0.000")), "0.000")
                    End If
                Else
                    Wastage = Format(Val(Format(Val(Val(TxtPcs.Text) * Val(TxtWasPcs.Text)), "0.000")), "0.000")
                End If
            End If
            TxtWasVal.Text = Wastage
            TxtWasValCheck.Text = Wastage
            ' The wastage value is the wastage weight times the rate. For example, 1.2 times 5000
            ' gives 6000.
            TxtWasAmt.Text = Val(TxtWasVal.Text) * Val(TxtRate.Text)
            ' The combo follows the same FIX, PCS, %, GM order as FillWastate. With nothing set it
            ' shows % here, not NO.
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
                CboWas.Text = "%"
                TxtWasFix.Visible = False
                TxtWasPcs.Visible = False
                TxtWasgm.Visible = False
                TxtWasPer.Visible = True
            End If

            ' Percentage making charge is the percentage of the net weight, priced at the rate and
            ' rounded to a whole amount. For example, net 10 at 8% and a rate of 5000 gives 0.8
            ' times 5000, which is 4000. Otherwise the fixed, per-gram and per-piece figures apply
            ' in that order.
            If Val(TxtMCper.Text) <> 0 Then
                Mc = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtMCper.Text)) / 100)) * Val(TxtRate.Text), "0")
            Else
                If Val(TxtMCfix.Text) <> 0 Then
                    Mc = Format(Val(TxtMCfix.Text), "0")
                ElseIf Val(TxtMCgm.Text) <> 0 Then
                    Mc = Format(Val(Val(TxtNetWt.Text) * Val(TxtMCgm.Text)), "0")
                Else
                    Mc = Format(Val(Val(TxtPcs.Text) * Val(TxtMCpcs.Text)), "0")
                End If
            End If
            TxtMCValCheck.Text = Mc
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

            ' Hallmark follows the same order and rounding as the making charge above.
            If Val(TxtHMper.Text) <> 0 Then
                HM = Format(Val(Val(Val(Val(TxtNetWt.Text) * Val(TxtHMper.Text)) / 100)) * Val(TxtRate.Text), "0")
            Else
                If Val(TxtHMfix.Text) <> 0 Then
                    HM = Format(Val(TxtHMfix.Text), "0")
                ElseIf Val(TxtHMgm.Text) <> 0 Then
                    HM = Format(Val(Val(TxtNetWt.Text) * Val(TxtHMgm.Text)), "0")
                Else
                    HM = Format(Val(Val(TxtPcs.Text) * Val(TxtHMpcs.Text)), "0")
                End If
            End If
            TxtHMValCheck.Text = HM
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
            ' Calc runs first, and the amount, tax and total it leaves are then overwritten by the
            ' formulas below.
            Calc()

            ' For purchase and exchange, the metal is priced on net weight minus wastage, and tax
            ' is taken on that at the category rate, rounded to one decimal. The total is the
            ' amount minus the tax. For example, (10 − 0.5) times 5000 gives 47500, and 3% of that
            ' is 1425.0.
            If Trim(CboTransactionType.Text) = "PURCHASE" Or Trim(CboTransactionType.Text) = "EXCHANGE" Then
                TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.00")
                TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) - Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) + Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) + Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) - Val(TxtTax.Text)), "0.00")
            Else
                ' For sales, StrRateMode drops the metal value and keeps only the charges.
                ' Otherwise the metal is priced on net weight plus wastage. Diamond and stone
                ' amounts are added net of their taxes. For example, 11.2 times 5000 plus 4000
                ' gives 60000, 3% tax gives 1800.0, and the total is 61800.00.
                If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                Else
                    If StrRateMode = True Then
                        TxtSalAmt.Text = Format(Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text))) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    Else
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                        TxtTax.Text = Format(Val(Format(Val(Val(TxtSalAmt.Text) * Val(Tax)) / 100, "0.0")) + Val(TxtDiaTax.Text) + Val(TxtStnTax.Text), "0.0")
                        TxtSalAmt.Text = Format(Val(Val(Val(TxtNetWt.Text) + Val(Wastage)) * Val(TxtRate.Text)) + Val(HM) + Val(Mc) + Val(Val(TxtTotDiaAmt.Text) - Val(TxtDiaTax.Text)) + Val(Val(TxtTotStAmt.Text) - Val(TxtStnTax.Text)) + Val(TxtOtherAmt.Text) + Val(Val(TxtPcs.Text) * Val(TxtRateId.Text)), "0.00")
                    End If
                End If
                TxtTotal.Text = Format(Val(Val(TxtSalAmt.Text) + Val(TxtTax.Text)), "0.00")
            End If
            ' A zero tax is shown as an empty box.
            If Val(TxtTax.Text) = 0 Then TxtTax.Text = ""
            ' FillSA runs last, once every box holds its final value.
            FillSA()
        End With
    End Sub

    Private Sub TxtSalManCodeP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSalManCodeP.KeyDown
        ' Only Enter (key code 13) acts here. Any other key is left to normal typing.
        If e.KeyCode = 13 Then
            Dim rs As SqlDataReader
            TxtSalManCodeP.Text = Trim(TxtSalManCodeP.Text)
            ' An empty salesman is refused only for the listed company codes. For any other code,
            ' it is accepted and the row moves on.
            If Trim(TxtSalManCodeP.Text) = "" Then
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    MsgBox("Invalid SalesMan")
                    With MsfPU
                        ' The row stays where it is and focus returns to column 17, so the user
                        ' can correct the salesman.
                        .Row = .Row
                        .Col = 17
                        .Focus()
                    End With
                    Exit Sub
                End If
            Else
                ' ISNULL treats a null DE or RETD flag as not 'Y', so such operators still match.
                rs = SKReader("SELECT * FROM Operator with (nolock) where OPER_SHNAME=@ShName AND ISNULL(DE,'')<>'Y' AND ISNULL(RETD,'')<>'Y' ", MainCon, "@ShName", Trim(TxtSalManCodeP.Text))
                If rs.Read = False Then
                    MsgBox("INVALID SALESMAN")
                    With MsfPU
                        .Row = .Row
                        .Col = 17
                        .Focus()
                    End With
                    Exit Sub
                End If
                ' The typed short name is replaced by the operator's numeric code, which is also
                ' stored in column 27 of the row.
                TxtSalManCodeP.Text = Val(rs!Oper_Code & "")
                MsfPU.Item(MsfPU.Row, 27) = TxtSalManCodeP.Text
            End If
            ' The current row is remembered before calc1 runs. On the last row, a new row is
            ' appended with the salesman in column 17 copied down, then SnoFill renumbers the grid
            ' and focus moves to column 1 of the next row.
            With MsfPU
                Dim RowCurrent As Integer
                RowCurrent = .Row
                calc1()
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Item(.Rows.Count - 1, 17) = Trim(.Item(.Rows.Count - 2, 17))
                End If
                SnoFill(MsfPU)
                .Row = RowCurrent + 1
                .Col = 1
                .Focus()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Writes DataSalView's issued lines, then its received lines, then DataColl's payments as a
    ''' fixed-width text slip in SKBill.txt, with header, totals and tax chosen by compcode. The
    ''' slip is then sent to the printer through SKBill.Bat. StrEstNosPrint is printed only for
    ''' three codes.
    ''' </summary>
    Private Sub RecPrintSRR83(ByVal StrEstNosPrint As String)
        Dim StnLine As Integer
        Dim PercNo As Double = 0
        Dim PrnSalesSHName As String
        ' PrnDiscount is reset here because the discount total is added up again from the lines on
        ' every print.
        Dim ss1 As String = "" : PrnSalesSHName = "" : StnLine = 0 : PrnDiscount = 0
        Dim PP As String, PiecesNo As Double, PuriNo As Double, PuriNo1 As Double, PrnPacket As String, PrnRemarks As String
        Dim TagNoStr As String, ItemNameStr As String, PuriNoG As Double, AmountG As Double, PuriNoS As Double, GrosNoS As Double, AmountS As Double, TagG As Double
        Dim PrnSubTot As Double, PrnTaxs As Double, RoundVal As Double, GRoundVal As Double, PrnTots As Double, PrnTotsVal As Double, PrnNetTotVal As Double, Taxes As Double
        Dim StoneString As String, PuriNoGrp As Integer, sLineNo As Double, TagUp As Double
        Dim i As Integer
        Dim ms2 As DataGridView
        ' Rows are read by column name. Row 0 supplies the bill type, date, time and rates for the
        ' header.
        Dim ms1 As DataGridView = DataSalView
        Dim pavalue(5) As String
        '.....Init....
        PP = "" : TagNoStr = "" : PrnRemarks = "" : PrnPacket = "" : ItemNameStr = "" : StoneString = ""
        PiecesNo = 0.0 : PuriNoG = 0.0 : PrnTots = 0.0 : PuriNoS = 0.0 : PuriNo1 = 0.0 : PuriNo = 0.0 : AmountG = 0.0 : PrnSubTot = 0.0 : PrnTaxs = 0.0 : RoundVal = 0.0 : TagG = 0.0 : PrnTotsVal = 0.0 : PrnNetTotVal = 0.0 : GrosNoS = 0.0 : PuriNoGrp = 0 : Taxes = 0.0 : AmountS = 0.0
        '.....Init....
        FileOpen(1, SKCurDir & "\SKBill.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        If UCase(Trim(compcode)) = "SRRA7" Then
            PrintLine(1, Space(10) & "SAMPLE GOLD HOUSE")
            PrintLine(1, Space(11) & "12, MAIN STREET,")
            PrintLine(1, Space(12) & "WEST TOWN,")
            PrintLine(1, Space(12) & "SAMPLE CITY - 000 001.")
            PrintLine(1, Space(5) & "PH : 00000 00000, 00000 00001")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
            PrintLine(1, Space(10) & "EXAMPLE ORNAMENTS")
            PrintLine(1, Space(11) & "1/100-A, Sample Plaza,")
            PrintLine(1, Space(12) & "MARKET ROAD,")
            PrintLine(1, Space(12) & "EXAMPLE TOWN - 000 002.")
            PrintLine(1, Space(5) & "PH : 0000 - 0000000")
            PrintLine(1, "----------------------------------------------")
        End If
        ' The first row's BillType chooses the title: PU, SR, PUR and EXR get a return or purchase
        ' heading (EXR also prints PURCHASE). Anything else prints ESTIMATE with its number and
        ' the wastage and charge column heading.
        If UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "PU" Then

            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "WORN_OUT " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "SR" Then
            '-------------------------------------------------------------
            '                        PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "SALES RETURN " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "PUR" Then
            '-------------------------------------------------------------
            '                            PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")

        ElseIf UCase(Trim(ms1.Item("BillType", 0).Value & "")) = "EXR" Then
            '-------------------------------------------------------------
            '                            PRINTING REPORT
            '-------------------------------------------------------------
            PrintLine(1, Chr(27) & Chr(33) & " " & Space(2) & "PURCHASE " & Chr(27) & Chr(33) & Chr(1))
            PrintLine(1, "")
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
            PrintLine(1, "----------------------------------------------")
        Else
            ss1 = "ESTIMATE "
            ' The title is indented by 17 minus half its length. For example, "ESTIMATE" is 8
            ' characters, so it gets 13 spaces.
            PrintLine(1, Space(Format(17 - Len(Trim(ss1)) / 2, "0")) & Chr(27) & Chr(33) & " " & Trim(ss1) & Chr(27) & Chr(33) & Chr(2))

            PrintLine(1, "")
            PrintLine(1, "NO   : " & Trim(ms1.Item("RecIssNo", 0).Value & ""))
            PrintLine(1, "DATE : " & Format(ms1.Item("RDate", 0).Value, "dd/MMM/yyyy") & Space(9) & "TIME   : " & Format(ms1.Item("UpTime", 0).Value, "hh:mm tt"))
            PrintLine(1, "RATE : GOLD : " & LSet(Format(ms1.Item("GRATE", 0).Value, "0.00"), 11) & "  SILVER : " & Format(Val(ms1.Item("SRATE", 0).Value), "0.00"))
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, "DESC/WT               WAST  MC/HM/OTH   AMOUNT")
            PrintLine(1, "----------------------------------------------")
            '----------------------Print Stock Details---------------------------------------
        End If
        i = 0
        ' The loop stops one short of RowCount, so the grid's last row is never printed.
        For i = 0 To ms1.RowCount - 2
            If UCase(Trim(ms1.Item("RecIss", i).Value & "")) = "I" Then
                ' A PHOTO FRAME line sets PercNo to 12, which switches both tax labels from the
                ' 1.5% pair to the 6% pair.
                If UCase(Trim(ms1.Item("ItemName", i).Value & "")) = "PHOTO FRAME" Then
                    PercNo = 12
                End If
                ' When StoneLine changes, the previous item's group is closed with a summary line
                ' showing its tag, pieces and summed amount, plus any [PS] weight and the
                ' salesman. For example, StoneLine values 1, 1, 2 print a summary before the third
                ' row, and the last group is printed after the loop.
                If Val(ms1.Item("StoneLine", i).Value & "") <> StnLine And StnLine <> 0 Then
                    pavalue(0) = LSet(PP, 17)
                    pavalue(1) = RSet(PiecesNo, 9)
                    pavalue(2) = LSet(" Pcs", 9)
                    pavalue(3) = RSet(Format(Val(PuriNo), "0.00"), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    If Val(PuriNo1) > 0 Then PrintLine(1, "[PS] " & Format(Val(PuriNo1), "0.000"))
                    PP = "" : PiecesNo = 0.0 : PrnPacket = "" : PuriNo = 0.0
                    PrintLine(1, "[E-" & PrnSalesSHName & "]")
                    PrintLine(1, "")
                End If
                PrnRemarks = ms1.Item("Remarks", i).Value & ""
                PrnSalesSHName = Trim(ms1.Item("SalesSHName", i).Value & "")
                ' An empty StoneCalc marks a metal line, printed over several lines. P, C and G
                ' mark stones priced by pieces, carat or gram.
                If Trim(ms1.Item("StoneCalc", i).Value & "") = "" Then
                    ' Gold, diamond and platinum lines add the karat name in brackets, except for
                    ' the six codes that print the item name alone.
                    If UCase(ms1.Item("Metal", i).Value & "") = "G" Or UCase(ms1.Item("Metal", i).Value & "") = "D" Or UCase(ms1.Item("Metal", i).Value & "") = "P" Then
                        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                            pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 29)
                        Else
                            pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 23) & "(" & LSet(ms1.Item("KaratName", i).Value & "", 4) & ")"
                        End If

                    Else
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 29)
                    End If
                    pavalue(1) = RSet("@" & ms1.Item("Rate", i).Value & "", 8)
                    ' A line without a tag id is summarised as [H].
                    PP = Trim(ms1.Item("TagId", i).Value & "")
                    PuriNo1 = Val(ms1.Item("PSWt", i).Value & "")
                    If Trim(PP) = "" Then
                        PP = "[H]"
                    End If
                    PrnPacket = Trim(ms1.Item("TagTypeName", i).Value & "")
                    '----------New add ---------------
                    PiecesNo = Val(ms1.Item("Pieces", i).Value & "")
                    ' Pieces, gross weight and net weight are added up here for the weight totals
                    ' printed after the loop.
                    PrnTots = PrnTots + PiecesNo
                    PrnTotsVal = PrnTotsVal + Val(ms1.Item("Weight", i).Value & "")
                    PrnNetTotVal = PrnNetTotVal + Val(ms1.Item("NetWeight", i).Value & "")
                    PrintLine(1, pavalue(0) & pavalue(1))
                    pavalue(0) = LSet("Grs.Wt", 9)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("Weight", i).Value & "") = 0, "", Format(Val(ms1.Item("Weight", i).Value & ""), "0.000")), 9)
                    PrintLine(1, pavalue(0) & pavalue(1))
                    If Val(ms1.Item("LESSWEIGHT", i).Value & "") > 0 Then
                        pavalue(0) = LSet("LessWt", 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("LESSWEIGHT", i).Value & "") = 0, "", Format(Val(ms1.Item("LESSWEIGHT", i).Value & ""), "0.000")), 9)
                        PrintLine(1, pavalue(0) & pavalue(1))
                    End If
                    pavalue(0) = LSet("Net.Wt", 9)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("NetWeight", i).Value & "") = 0, "", Format(Val(ms1.Item("NetWeight", i).Value & ""), "0.000")), 9)

                    If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        If Val(ms1.Item("ValueAdd", i).Value & "") = 0 Then
                            pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 8)
                        Else
                            If UCase(ms1.Item("Metal", i).Value & "") = "G" Then
                                pavalue(2) = RSet(IIf(Val(ms1.Item("ValueAdd", i).Value & "") = 0, "", Format(Val(ms1.Item("ValueAdd", i).Value & ""), "0.00") & "%"), 8)
                            Else
                                pavalue(2) = RSet(IIf(Val(ms1.Item("ValueAdd", i).Value & "") = 0, "", Format(Val(ms1.Item("ValueAdd", i).Value & ""), "0.00")), 8)
                            End If
                        End If
                    Else
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 8)
                    End If


                    ' The charge column ends up blank or showing the making-charge rate with an @.
                    ' The rate is picked in the order per piece, per gram, fixed, then percent.
                    pavalue(3) = RSet(IIf(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & ""), "0")), 8)
                    pavalue(3) = LSet("", 11)
                    If Val(ms1.Item("MakCharge", i).Value & "") <> 0 Then
                        If Val(ms1.Item("MCPCS", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCPCS", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCGM", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCGM", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCFIX", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCFIX", i).Value & ""), "0.00"), 11)
                        ElseIf Val(ms1.Item("MCPER", i).Value & "") <> 0 Then
                            pavalue(3) = RSet("@" & Format(Val(ms1.Item("MCPER", i).Value & ""), "0.00") & "%", 11)
                        End If

                    End If
                    ' The amount column shows the metal value alone: the line amount minus stones,
                    ' diamonds, making, hallmark and others. The listed codes start from
                    ' AmtBeforeDisc, the rest from Amount. For example, 60000 minus 4000 in making
                    ' gives 56000.00.
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amtbeforedisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("Amtbeforedisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)

                    Else
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) - Val(ms1.Item("MakCharge", i).Value & "") - Val(ms1.Item("HM", i).Value & "") - Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)

                    End If

                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    If Val(ms1.Item("HM", i).Value & "") <> 0 Then
                        pavalue(0) = LSet("Hallmark", 9)
                        If Val(ms1.Item("HMPCS", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("PER PCS", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMPCS", i).Value & "") = 0, "", Format(Val(ms1.Item("HMPCS", i).Value & ""), "0.00")), 8)
                        ElseIf Val(ms1.Item("HMGM", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("PER GM", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMGM", i).Value & "") = 0, "", Format(Val(ms1.Item("HMGM", i).Value & ""), "0.00")), 8)
                        ElseIf Val(ms1.Item("HMFIX", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("FIX", 9)
                            pavalue(2) = ""
                        ElseIf Val(ms1.Item("HMPER", i).Value & "") <> 0 Then
                            pavalue(1) = RSet("HM %", 9)
                            pavalue(2) = RSet(IIf(Val(ms1.Item("HMPER", i).Value & "") = 0, "", Format(Val(ms1.Item("HMPER", i).Value & ""), "0.00")), 8)
                        Else
                            pavalue(1) = RSet("", 9)
                            pavalue(2) = RSet("", 9)
                        End If
                        pavalue(4) = RSet(IIf(Val(ms1.Item("HM", i).Value & "") = 0, "", Format(Val(ms1.Item("HM", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                    If Val(ms1.Item("OTHERS", i).Value & "") <> 0 Then
                        pavalue(0) = LSet("OTHERS", 9)
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 9)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("OTHERS", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                    ' The amount column is then reset to the line's value without stones, and this
                    ' is what goes into the group and grand totals. When TaxBeforeDisc is set, the
                    ' tax difference is added back. For example, 60000 with TaxBeforeDisc 1800 and
                    ' Tax 1700 gives 60100.
                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        If Val(ms1.Item("TaxBeforeDisc", i).Value & "") <> 0 Then
                            pavalue(4) = RSet(IIf(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) + (Val((Val(ms1.Item("TaxBeforeDisc", i).Value & "") - Val(ms1.Item("Tax", i).Value & "")))) = 0, "", Format(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) + (Val((Val(ms1.Item("TaxBeforeDisc", i).Value & "") - Val(ms1.Item("Tax", i).Value & "")))), "0.00")), 11)

                        Else
                            pavalue(4) = RSet(IIf(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) = 0, "", Format(Val(ms1.Item("AmtBeforeDisc", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value), "0.00")), 11)
                        End If
                    Else

                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value) = 0, "", Format(Val(ms1.Item("Amount", i).Value) - Val(ms1.Item("StoneAmt", i).Value) - Val(ms1.Item("DiamondAmt", i).Value), "0.00")), 11)
                    End If


                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "P" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value & "", 9)
                    If UCase(Trim(ms1.Item("ItemName", i).Value & "")) = "IGI CHARGES" Then
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 8)
                    Else
                        ' A P stone shows its pieces. When it has no pieces, it shows "G" and its
                        ' stone weight instead.
                        pavalue(1) = RSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, IIf(Val(ms1.Item("stnwt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("stnwt", i).Value & ""), "0.000")), Format(Val(ms1.Item("Pieces", i).Value & ""), "0.0")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                    End If

                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "C" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                    pavalue(1) = RSet("", 9)
                    pavalue(2) = RSet("", 8)
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    PrintLine(1, LSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", "Pcs " & Val(ms1.Item("Pieces", i).Value & "") & " ") & IIf(Val(ms1.Item("DiaWtCt", i).Value & "") = 0, "", "Ct " & Format(Val(ms1.Item("DiaWtCt", i).Value & ""), "0.000")), 18) & RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8))
                ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "G" Then
                    pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("stnwt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("stnwt", i).Value & ""), "0.000")), 9)
                    pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                End If
                ' PuriNo totals the current group and RoundVal the whole issue side, both from the
                ' amount column of the row just printed.
                PuriNo = Val(PuriNo) + Val(pavalue(4))
                RoundVal = Val(RoundVal) + Val(pavalue(4))
                ' Only rows whose Sno is 0 feed PrnSubTot. The listed codes add Discount minus
                ' TaxBeforeDisc, and the others add the tax.
                If Val(ms1.Item("Sno", i).Value & "") = 0 Then

                    If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        PrnSubTot = Val(PrnSubTot) + Val(Val(ms1.Item("Discount", i).Value & "") - Val(ms1.Item("TaxBeforeDisc", i).Value & ""))
                    Else
                        PrnSubTot = Val(PrnSubTot) + Val(ms1.Item("Tax", i).Value & "")
                    End If
                End If
                PrnDiscount = PrnDiscount + Val(ms1.Item("Discount", i).Value & "")
                StnLine = Val(ms1.Item("StoneLine", i).Value & "")
            End If

        Next i

        ' The last issue group is closed here, but only if it holds an amount, pieces, a packet or
        ' a tag.
        pavalue(0) = LSet(PP, 17)
        pavalue(1) = RSet(PiecesNo, 9)
        pavalue(2) = LSet(" Pcs", 9)
        pavalue(3) = RSet(Format(Val(PuriNo), "0.00"), 11)

        If (Val(PuriNo) <> 0) Or (Val(PiecesNo) <> 0) Or (Trim(PrnPacket) <> "") Or (Trim(PP) <> "") Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            If Val(PuriNo1) > 0 Then PrintLine(1, "[PS] " & Format(Val(PuriNo1), "0.000"))
            PrintLine(1, "[E-" & PrnSalesSHName & "]")
            PrintLine(1, "")
            PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PrnTotsVal), "0.000"), 9))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        Else
            If (Val(PrnTotsVal) <> 0) Or (Val(PrnTots) <> 0) Or Trim(RoundVal) <> 0 Then
                PrintLine(1, "")
                PrintLine(1, LSet("Tot.GWt :", 9) & RSet(Format(Val(PrnTotsVal), "0.000"), 9))
                PrintLine(1, "")
                PrintLine(1, "----------------------------------------------")
            End If
        End If
        PP = "" : PiecesNo = 0.0 : PrnPacket = "" : PuriNo = 0.0

        ' The weight total line shows the net weight (or the word Total when there is none), the
        ' pieces and the issue amount. It is printed only when one of them is non-zero.
        pavalue(0) = LSet("Tot.Wt", 9)
        pavalue(1) = RSet(IIf(Val(PrnNetTotVal) = 0, "Total", Format(Val(PrnNetTotVal), "0.000")), 9)
        pavalue(2) = RSet(PrnTots, 8)
        pavalue(3) = RSet(Format(Val(RoundVal), "0.00"), 20)
        If (Val(PrnTotsVal) <> 0) Or (Val(PrnTots) <> 0) Or (Trim(RoundVal) <> 0) Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            PrintLine(1, "")
            PrintLine(1, "----------------------------------------------")
        End If
        ' A separate DISCOUNT line is printed only for this group of codes, and only when the
        ' lines carry a discount.
        If UCase(Trim(compcode)) = "BRIROVEL12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Then
            If PrnDiscount <> 0 Then
                pavalue(0) = LSet("DISCOUNT", 25)
                pavalue(1) = RSet("", 1)
                pavalue(3) = RSet(Format(PrnDiscount, "0.00"), 20)
                PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
            End If
        End If
        ' PrnSubTot is labelled DISCOUNT for the listed codes and as a GST pair for the others,
        ' with PercNo choosing 6% or 1.5%.
        If (Val(PrnSubTot)) <> 0 Then
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then

                pavalue(0) = LSet("DISCOUNT", 25)
            ElseIf PercNo = 12 Then
                pavalue(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                pavalue(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            pavalue(1) = RSet("", 1)
            pavalue(3) = RSet(Format(PrnSubTot, "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        ' For the listed codes, PrnSubTot is negated so the discount is subtracted. The total is
        ' then rounded to a whole amount and any difference is printed as Round Off. For example,
        ' 61800 plus 1853.70 gives 63653.70, which rounds to 63654 with a round-off of 0.30.
        If Val(PrnSubTot) <> 0 Or Val(PrnDiscount) <> 0 Then
            pavalue(0) = LSet("TOTAL", 17)
            pavalue(1) = RSet("", 9)
            GRoundVal = 0
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                PrnSubTot = Val(PrnSubTot) * -1
                GRoundVal = Format(Val(PrnSubTot) + Val(RoundVal), "0")
            Else
                GRoundVal = Format(Val(PrnSubTot) + Val(RoundVal), "0")
            End If
            If GRoundVal <> Val(PrnSubTot) + Val(RoundVal) Then
                PrintLine(1, LSet("Round Off", 26) & RSet(Format(GRoundVal - (Val(PrnSubTot) + Val(RoundVal)), "0.00"), 20))
            End If
            ' RoundVal now holds the rounded total. It decides whether the purchase heading prints
            ' and feeds the Remaining line.
            RoundVal = GRoundVal
            pavalue(3) = RSet(Format(Val(RoundVal), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        PrnRemarks = "" : StnLine = 0
        ' The second pass prints received lines only, grouped by StoneLine in the same way as the
        ' issue side.
        For i = 0 To ms1.RowCount - 2
            If UCase(Trim(ms1.Item("RecIss", i).Value & "")) = "R" Then
                ' The PURCHASE heading prints while there is an issue total and no receipt amount
                ' has been added to TagG yet.
                If Val(RoundVal) <> 0 And TagG = 0 Then
                    PrintLine(1, "")
                    PrintLine(1, "PURCHASE")
                    PrintLine(1, "----------------------------------------------")
                    PrintLine(1, "DESC/WT                        PURITY   AMOUNT")
                    PrintLine(1, "----------------------------------------------")
                End If
                If Val(ms1.Item("StoneLine", i).Value & "") <> StnLine And StnLine <> 0 Then
                    pavalue(0) = LSet("", 17)
                    pavalue(1) = RSet(PuriNoG, 9)
                    pavalue(2) = RSet("", 9)
                    pavalue(3) = RSet(Format(Val(AmountG), "0.00"), 11)
                    PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
                    TagNoStr = "" : PuriNoG = 0.0 : ItemNameStr = "" : AmountG = 0
                    PrintLine(1, "")
                End If
                PrnRemarks = ms1.Item("Remarks", i).Value & ""
                If Trim(ms1.Item("StoneCalc", i).Value & "") = "" Then
                    ' The description is the line's remarks, else its item name, else its stock
                    ' type.
                    pavalue(0) = LSet(IIf(Trim(PrnRemarks) = "", IIf(Trim(ms1.Item("ItemName", i).Value & "") = "", ms1.Item("StockType", i).Value & "", ms1.Item("ItemName", i).Value & ""), PrnRemarks), 29)
                    pavalue(1) = LSet("@" & ms1.Item("Rate", i).Value & "", 10)
                    TagNoStr = Trim(ms1.Item("TagId", i).Value & "")
                    ' Purity is printed with a percent sign. For WORN OUT SILVER at exactly 100,
                    ' it is left blank.
                    If Trim(ms1.Item("StockType", i).Value & "") = "WORN OUT SILVER" Then
                        If Val(Trim(ms1.Item("Purity", i).Value & "")) = 100 Then
                            ItemNameStr = ""
                        Else
                            ItemNameStr = Val(Trim(ms1.Item("Purity", i).Value & "")) & "%"
                        End If
                    Else
                        ItemNameStr = Val(Trim(ms1.Item("Purity", i).Value & "")) & "%"
                    End If


                    '----------New add ---------------
                    PuriNoG = Val(ms1.Item("Pieces", i).Value & "")
                    PuriNoS = PuriNoS + PuriNoG
                    GrosNoS = GrosNoS + Val(ms1.Item("Weight", i).Value & "")
                    AmountS = AmountS + Val(Format((Val(ms1.Item("NetWeight", i).Value & "")), "0.000"))
                    PrintLine(1, pavalue(0) & RSet(ItemNameStr, 8))
                    pavalue(0) = RSet("", 8)
                    pavalue(1) = RSet(IIf(Val(ms1.Item("Weight", i).Value & "") = 0, "", Format(Val(ms1.Item("Weight", i).Value & ""), "0.000")), 9)
                    If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "BBBBB" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 9)
                        If Trim(pavalue(2)) = "" Then
                            pavalue(2) = RSet(IIf(Val(ms1.Item("LESSWEIGHT", i).Value & "") = 0, "", Format(Val(ms1.Item("LESSWEIGHT", i).Value & ""), "0.000")), 9)
                        End If
                    Else
                        If Val(ms1.Item("WasPer", i).Value & "") <> 0 Then
                            pavalue(2) = RSet(ms1.Item("WasPer", i).Value & "%", 9)
                        Else
                            pavalue(2) = RSet(IIf(Val(ms1.Item("Wastage", i).Value & "") = 0, "", Format(Val(ms1.Item("Wastage", i).Value & ""), "0.000")), 9)
                        End If
                    End If

                    pavalue(3) = RSet(IIf(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & "") = 0, "", Format(Val(ms1.Item("MakCharge", i).Value & "") + Val(ms1.Item("HM", i).Value & "") + Val(ms1.Item("OTHERS", i).Value & ""), "0")), 8)
                    ' The third column shows the net weight and the fourth the rate, so a receipt
                    ' line prints gross, wastage (or less weight), net and rate.
                    pavalue(3) = RSet(IIf(Val(ms1.Item("NetWeight", i).Value & "") = 0, "", Format(Val(ms1.Item("NetWeight", i).Value & ""), "0.000")), 8)
                    pavalue(4) = RSet("@" & ms1.Item("Rate", i).Value & "", 11)
                    PrintLine(1, pavalue(1) & pavalue(2) & pavalue(3) & pavalue(4))
                    ' After printing, the amount column is set to the line amount less stones and
                    ' diamonds. That figure feeds the group and receipt totals but is not printed
                    ' on this line.
                    pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") - Val(ms1.Item("StoneAmt", i).Value & "") - Val(ms1.Item("DiamondAmt", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & "") - Val(ms1.Item("StoneAmt", i).Value & "") - Val(ms1.Item("DiamondAmt", i).Value & ""), "0.00")), 11)
                Else
                    If Trim(ms1.Item("StoneCalc", i).Value & "") = "P" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", Format(Val(ms1.Item("Pieces", i).Value & ""), "0.0")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "C" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet("", 9)
                        pavalue(2) = RSet("", 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                        PrintLine(1, LSet(IIf(Val(ms1.Item("Pieces", i).Value & "") = 0, "", "Pcs " & Val(ms1.Item("Pieces", i).Value & "") & " ") & IIf(Val(ms1.Item("DiaWtCt", i).Value & "") = 0, "", "Ct " & Format(Val(ms1.Item("DiaWtCt", i).Value & ""), "0.000")), 18) & RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8))
                    ElseIf Trim(ms1.Item("StoneCalc", i).Value & "") = "G" Then
                        pavalue(0) = LSet(ms1.Item("ItemName", i).Value, 9)
                        pavalue(1) = RSet(IIf(Val(ms1.Item("StnWt", i).Value & "") = 0, "", "G" & Format(Val(ms1.Item("StnWt", i).Value & ""), "0.000")), 9)
                        pavalue(2) = RSet(IIf(Val(ms1.Item("Rate", i).Value & "") = 0, "", Format(Val(ms1.Item("Rate", i).Value & ""), "0")), 8)
                        pavalue(4) = RSet(IIf(Val(ms1.Item("Amount", i).Value & "") = 0, "", Format(Val(ms1.Item("Amount", i).Value & ""), "0.00")), 11)
                        PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(4))
                    End If
                End If
                ' AmountG totals the current group, TagG all receipts and PrnTaxs the receipts'
                ' tax.
                AmountG = Val(AmountG) + Val(pavalue(4))
                TagG = Val(TagG) + Val(pavalue(4))
                PrnTaxs = Val(PrnTaxs) + Val(ms1.Item("Tax", i).Value & "")
                StnLine = Val(ms1.Item("StoneLine", i).Value & "")
            End If
        Next i

        ' The last receipt group is closed here, but only if it holds an amount, pieces, a purity
        ' or a tag.
        pavalue(0) = LSet("", 17)
        pavalue(1) = RSet(PuriNoG, 9)
        pavalue(2) = RSet("", 9)
        pavalue(3) = RSet(Format(Val(AmountG), "0.00"), 11)

        If (Val(AmountG) <> 0) Or (Val(PuriNoG) <> 0) Or Trim(ItemNameStr) <> "" Or (Trim(TagNoStr) <> "") Then
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(2) & pavalue(3))
            PrintLine(1, "----------------------------------------------")
        End If
        TagNoStr = "" : PuriNoG = 0.0 : ItemNameStr = "" : AmountG = 0

        pavalue(0) = LSet("Total", 8)
        pavalue(0) = RSet(IIf(Val(GrosNoS) = 0, "Total", Format(Val(GrosNoS), "0.000")), 9)
        pavalue(2) = RSet(IIf(Val(AmountS) = 0, "Total", Format(Val(AmountS), "0.000")), 9)
        pavalue(1) = RSet(PuriNoS, 8)
        pavalue(3) = RSet(Format(Val(TagG), "0.00"), 20)
        If (Val(GrosNoS) <> 0) Or (Val(PuriNoS) <> 0) Or (Trim(TagG) <> 0) Then
            PrintLine(1, pavalue(0) & pavalue(2) & pavalue(1) & pavalue(3))
        End If
        pavalue(2) = ""
        ' Receipt tax prints under the same GST label as the issue side, followed by the receipt
        ' total including tax.
        If Val(PrnTaxs) <> 0 Then
            If PercNo = 12 Then
                pavalue(0) = LSet("CGST 6%  SGST 6%", 25)
            Else
                pavalue(0) = LSet("CGST 1.5%  SGST 1.5%", 25)
            End If
            pavalue(1) = RSet("", 1)
            pavalue(3) = RSet(Format(PrnTaxs, "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
            pavalue(0) = LSet("", 17)
            pavalue(1) = RSet("", 9)
            pavalue(3) = RSet(Format(PrnTaxs + Val(TagG), "0.00"), 20)
            PrintLine(1, "----------------------------------------------")
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))
        End If
        sLineNo = 0 : TagUp = 0
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")

        ' DataColl holds the payment lines. Each is printed under its Details, cut to 7
        ' characters, and the amount is signed by RecIss.
        ms2 = DataColl
        For i = 0 To ms2.RowCount - 2
            ' LSet cuts the label to 7 characters, so "PURCHASE" becomes "PURCHAS". That is why
            ' the skip test below compares only seven letters.
            pavalue(0) = LSet(Trim(ms2.Item("Details", i).Value & ""), 7)


            ' Received amounts are summed into sLineNo and printed negated. Issued amounts, except
            ' ORDER lines, are summed into TagUp for the balance.
            If UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then
                sLineNo = Val(sLineNo) + Val(Trim(ms2.Item("Amounts", i).Value & ""))
            Else
                If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "I" Then

                Else
                    TagUp = Val(TagUp) + Val(Trim(ms2.Item("Amounts", i).Value & ""))

                End If

            End If

            ss1 = Trim(ms2.Item(0, 0).Value & "")

            If UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then
                ' A received CASH line is printed as TO PAY.
                If UCase(Trim(pavalue(0))) = "CASH" Then
                    pavalue(0) = LSet("TO PAY", 7)
                End If
                pavalue(1) = RSet(IIf(Val(Trim(ms2.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(ms2.Item("Amounts", i).Value & "")) * (-1), "0.00")), 11)
            Else


                pavalue(1) = RSet(IIf(Val(Trim(ms2.Item("Amounts", i).Value & "")) = 0, "", Format(Val(Trim(ms2.Item("Amounts", i).Value & "")), "0.00")), 11)
            End If

            ss1 = pavalue(0) & " " & pavalue(1)
            If UCase(Trim(Mid(pavalue(0), 1, 7))) <> "PURCHAS" Then
                ' Received ORDER lines and any line starting with PURCHAS are not printed. An
                ' issued ORDER line is printed as ADVANCE.
                If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "R" Then

                Else
                    If UCase(Trim(pavalue(0))) = "ORDER" And UCase(Trim(ms2.Item("RecIss", i).Value & "")) = "I" Then
                        pavalue(0) = LSet(Trim("ADVANCE"), 7)
                    End If
                    PrintLine(1, Chr(27) & Chr(18) & Space(28) & pavalue(0) & pavalue(1))
                End If

            End If
        Next
        ' For ORDER BOOKING, a Balance line shows PrnTotal minus TagUp, and is left out when that
        ' comes to zero.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Then
            If Val(PrnTotal) - Val(TagUp) <> 0 Then
                pavalue(0) = LSet("Balance", 7)
                pavalue(1) = RSet(Format(Val(PrnTotal) - Val(TagUp), "0.00"), 11)
                PrintLine(1, Chr(27) & Chr(18) & Space(28) & pavalue(0) & pavalue(1))
            End If
        End If
        ms2 = Nothing
        If Trim(StoneString) <> "" Then
            PrintLine(1, "----------------------------------------------")
            pavalue(0) = LSet(Trim(StoneString), 17)
            pavalue(1) = RSet("", 9)

            pavalue(3) = RSet(IIf(Val(PuriNoGrp) = 0, "", Format(Val(PuriNoGrp), "0.00")), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))

        End If
        If Val(PuriNoGrp) <> 0 Then
            PrintLine(1, "----------------------------------------------")
            pavalue(0) = LSet("Remaining", 17)
            pavalue(1) = RSet("", 9)

            pavalue(3) = RSet(Format((Val(Val(RoundVal)) - Val((PrnTaxs + Val(TagG) + Val(PuriNoGrp)))), "0.00"), 20)
            PrintLine(1, pavalue(0) & pavalue(1) & pavalue(3))

        End If
        PrintLine(1, "----------------------------------------------")
        PrintLine(1, "")
        PrintLine(1, "")
        If UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Then
            If Not Trim(StrEstNosPrint) = "" Then
                PrintLine(1, "Est Nos : " & StrEstNosPrint)
                PrintLine(1, "")
                PrintLine(1, "")
            End If
        End If
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        ' These three codes get three blank feed lines at the end of the slip, and every other
        ' code gets twelve.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRE0" Then

        Else
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
            PrintLine(1, Chr(27) & Chr(33) & "  " & Chr(27) & Chr(33) & Chr(2))
        End If
        PrintLine(1, Chr(27) & Chr(105))
        FileClose(1)
        ' The batch file is created only when it is missing. It copies SKBill.txt to the PRN
        ' device with type, so an existing batch file is used as it is.
        If Dir(SKCurDir & "\SKBill.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\SKBill.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\SKBill.txt""" & ">" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' The listed codes print one copy with no prompt. For the rest, the copy count is asked
        ' for, and an empty or cancelled answer gives 0 through Val, so nothing prints.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Then
            Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False)
        Else
            Dim Copys As Integer = Val(InputBox("Enter The Copys", "Bill Print", 1))
            For i = 1 To Copys
                ' Shell returns without waiting for the batch file, so from the second copy on, a
                ' busy loop of 10000 times 150000 empty passes spaces out the print jobs.
                If i > 1 Then
                    Dim j As Integer
                    For j = 1 To 10000
                        Dim h As Integer
                        For h = 1 To 150000

                        Next h
                    Next j
                End If
                Shell("""" & SKCurDir & "\SKBill.Bat""", AppWinStyle.MinimizedFocus, False)
            Next i
        End If

        ms1 = Nothing
    End Sub

    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        ' A click on the sub-product combo only calls FillProduct.
        FillProduct()
    End Sub

    ''' <summary>
    ''' Enter (as the new entry hands it on) takes the chosen counter and moves on to the sale
    ''' grid; an empty counter is refused.
    ''' </summary>
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboCashCounter.Text) <> "" Then
                MsfSA.Focus()
            Else
                MsgBox("Please Fill CashCounter")
                CboCashCounter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The box after the grids: Escape there (as the grids hand it on) or Enter moves on to the
    ''' cash received.
    ''' </summary>
    Private Sub TxtEstNos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtEstNos.KeyDown
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then
            TxtCash.Focus()
        End If
    End Sub

    ''' <summary>Enter moves on from the cash received to the balance, which takes the payment.</summary>
    Private Sub TxtCash_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCash.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtBalance.Focus()
        End If
    End Sub
End Class
