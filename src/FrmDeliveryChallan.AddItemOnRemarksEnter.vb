' Turns the values on the form into a new line in the LstAdd list when Enter is pressed in the
' remarks box, and copies the current line's stone rows from LstSt into LstStone. It reads the
' chosen product and then its category from the database through SKDATA and MainCon, and picks the
' category's account code pair by the transaction type. It refuses the line when that code is
' missing. The line number in the form-level StoneLine counter (or a preset IntLineSet) is written
' into the item row and into every copied stone row, and that shared number joins them. Afterwards
' it resets IntLineSet, restores the counter, then calls cls() and Calc().
Imports System.Data.SqlClient

Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the Enter key does anything; other keys fall through untouched. Pcode keeps the counter
    ''' value that StoneLine must hold once the row is written, because StoneLine is reused to tag
    ''' the row with its line number.
    ''' </summary>
    Private Sub TxtRemarks_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRemarks.KeyDown
        Dim Rs As SqlClient.SqlDataReader
        Dim Pcode As Integer, PurCode As String, PurTaxCode As String, Ctgcode As String, Metal As String, MetType As String
        Dim Lst As ListView, LstTemp As ListView
        Dim I As Integer

        Ctgcode = ""
        PurCode = ""
        PurTaxCode = ""

        ' Ctgcode, PurCode and PurTaxCode are cleared again here so that a product or category
        ' without these fields leaves them empty. An empty PurCode then fails the check below.
        If e.KeyCode = Keys.Enter Then
            ' Saving StoneLine before any change lets the IntLineSet branch borrow StoneLine for
            ' one row and then restore it at the end.
            Pcode = StoneLine

            Lst = LstAdd
            Ctgcode = ""
            PurCode = ""
            PurTaxCode = ""
            Metal = ""
            ' The product code is the text after the first backtick in the combo, passed through
            ' Val. For a text such as "RING`12" this gives 12. With no backtick, InStr returns 0
            ' and Mid starts at position 1, so the whole text is used, and a non-numeric text
            ' gives 0.
            Rs = SKDATA("SELECT * FROM Product WHERE Procode=" & Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1)) & "", MainCon)
            If Rs.Read Then
                If Not Rs("Category") Is DBNull.Value Then Ctgcode = Rs("Category")
                If Not Rs("metal") Is DBNull.Value Then Metal = Rs("metal")
                If Not Rs("metaltype") Is DBNull.Value Then MetType = Rs("metaltype")
            End If
            ' The category lookup only runs when the product supplied a category. Single quotes in
            ' the code are doubled so the value stays a single SQL string literal.
            If Not Trim(Ctgcode) = "" Then
                Rs = SKDATA("SELECT * FROM Category WHERE Categorycode='" & Replace(Trim(Ctgcode), "'", "''") & "'", MainCon)
                If Rs.Read Then
                    ' The transaction type is the text after the backtick in CboTrantype. PU uses
                    ' the purchase codes, PR the purchase-return codes and SA the sales-return
                    ' codes. Any other type falls back to the purchase codes.
                    If Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PU" Then
                        If Not Rs("PurchaseCode") Is DBNull.Value Then PurCode = Rs("PurchaseCode")
                        If Not Rs("PurTaxCode") Is DBNull.Value Then PurTaxCode = Rs("PurTaxCode")
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "PR" Then
                        If Not Rs("PurReturnCode") Is DBNull.Value Then PurCode = Rs("PurReturnCode")
                        If Not Rs("PurRetTaxCode") Is DBNull.Value Then PurTaxCode = Rs("PurRetTaxCode")
                    ElseIf Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1)) = "SA" Then
                        ' Only this branch passes the codes through Val, so they are stored as
                        ' numbers turned back into text. For example, "0105" becomes "105" and a
                        ' code starting with letters becomes "0".
                        If Not Rs("SalReturnCode") Is DBNull.Value Then PurCode = Val(Rs("SalReturnCode") & "")
                        If Not Rs("SalRetTaxCode") Is DBNull.Value Then PurTaxCode = Val(Rs("SalRetTaxCode") & "")
                    Else
                        If Not Rs("PurchaseCode") Is DBNull.Value Then PurCode = Rs("PurchaseCode")
                        If Not Rs("PurTaxCode") Is DBNull.Value Then PurTaxCode = Rs("PurTaxCode")
                    End If
                End If
            End If
            ' Val of the chosen code decides whether the line may be added. "105" passes, while
            ' "", "0" and any code not starting with a digit give 0, show the message and add
            ' nothing. Nothing has been changed on the form or in the counters yet at this point.
            If Val(PurCode) = 0 Then
                MsgBox("Please Purchase Code Create and Fix This Category " & Rs("categoryname"))
                Exit Sub
            End If
            ' The item's own text is a running serial, one more than the rows already in the list.
            ' For example, the fourth row shows 4.
            Lst.Items.Add(Lst.Items.Count + 1)
            ' A positive IntLineSet tags this row and its stones with that preset number instead
            ' of a new one, and Pcode keeps the old counter. For example, with StoneLine 4 and
            ' IntLineSet 2 the row is tagged 2 and StoneLine returns to 4 afterwards.
            If IntLineSet > 0 Then
                StoneLine = IntLineSet
            Else
                ' Otherwise the counter advances and Pcode follows it, so the new value stays
                ' after the row is added. For example, StoneLine 4 becomes 5, the row is tagged 5,
                ' and the counter stays at 5.
                StoneLine = StoneLine + 1
                Pcode = StoneLine
            End If
            ' The number passed to SubItems.Add only becomes text that is overwritten at once, so
            ' the column a value lands in depends on the order of these calls. The item text is
            ' SubItems(0), so Add(n) fills SubItems(n + 1). Inserting or reordering a line shifts
            ' every later column.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(0).Text = Val(Mid(CmbProduct.Text, InStr(CmbProduct.Text, "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(1).Text = Val(Mid(CmbSubProduct.Text, InStr(CmbSubProduct.Text, "`") + 1))
            ' Numeric boxes go through Val, so blank or non-numeric input is stored as 0 and a
            ' leading number is kept, as in "12.5g" giving 12.5.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(2).Text = Val(TxtPieces.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(3).Text = Val(TxtWeight.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(4).Text = Val(TxtPurity.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(5).Text = Val(TxtPureWeight.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(6).Text = Val(TxtRate.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(7).Text = Val(TxtAmount.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(8).Text = Trim(TxtMc.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(9).Text = Trim(TxtOthers.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(10).Text = UCase(Trim(Ctgcode))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(11).Text = UCase(Trim(PurCode))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(12).Text = UCase(Trim(PurTaxCode))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(13).Text = Val(TxtTax.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(14).Text = Val(TxtTotal.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(15).Text = Val(TxtWastage.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(16).Text = Val(TxtLessWt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(17).Text = Val(TxtNetWt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(18).Text = Val(TxtMc.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(19).Text = Val(TxtHallMark.Text)
            ' This column is SubItems(21) and holds the line number. The stone rows copied below
            ' get the same number in the same column, and that match is what ties them to this
            ' item row.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(20).Text = StoneLine
            ' The transaction type is stored here and again in column 42, taken from the same
            ' combo text with the same parsing.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(21).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(22).Text = Val(TxtMCfix.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(23).Text = Val(TxtMCgm.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(24).Text = Val(TxtMCpcs.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(25).Text = Val(TxtMCper.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(26).Text = Val(TxtHMfix.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(27).Text = Val(TxtHMgm.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(28).Text = Val(TxtHMpcs.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(29).Text = Val(TxtHMper.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(30).Text = Val(TxtWasFix.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(31).Text = Val(TxtWasgm.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(32).Text = Val(TxtWasPcs.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(33).Text = Val(TxtWasPer.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(34).Text = Val(TxtTotStWt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(35).Text = Val(TxtTotDiaWt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(36).Text = Val(TxtTotStAmt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(37).Text = Val(TxtTotDiaAmt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(38).Text = Val(TxtTaxPer.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(39).Text = Metal
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(40).Text = Val(TxtStnTax.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(41).Text = Val(TxtDiaTax.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(42).Text = Trim(Mid(CboTrantype.Text, InStr(CboTrantype.Text, "`") + 1))
            ' Each row added here is marked "R" in this column, as the column's own comment
            ' describes.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(43).Text = "R"      'PCS OR TOTAL ROW R=TOTAL ROW COLUMN
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(44).Text = Val(TxtTotDiaWtTot.Text)      'DIA TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(45).Text = Val(TxtTotDiaWtCt.Text)      'DIA TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(46).Text = Val(TxtTotDiaWtGm.Text)      'DIA TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(47).Text = Val(TxtTotStWtTot.Text)      'STONE TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(48).Text = Val(TxtTotStWtCt.Text)      'STONE TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(49).Text = Val(TxtTotStWtGm.Text)      'STONE TOTALS
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(50).Text = Trim(TxtOthRemarks.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(51).Text = Trim(TxtRemarks.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(52).Text = Val(TxtThreadWt.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(53).Text = Val(TxtTotStnPcs.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(54).Text = Val(TxtTotDiaPcs.Text)
            ' These two columns are left blank, and column 59 is set to "0", on every row added by
            ' this handler.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(55).Text = ""  'txtdelno
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(56).Text = ""  'TXTPURCHASECODE
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(57).Text = Val(TxtPurit.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(58).Text = Trim(MetType)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(59).Text = Val(0)
            ' Format pads to the given decimals, so an alloy entry of "2.5" is stored as "2.500".
            ' TCS and TDS amounts keep two decimals, while their rates keep three.
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(60).Text = Format(Val(TxtAlloy.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(61).Text = Trim(TxtTagNo.Text)
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(62).Text = Format(Val(TxtTcsPer.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(63).Text = Format(Val(TxtTcs.Text), "0.00")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(64).Text = Format(Val(TxtTdsPer.Text), "0.000")
            Lst.Items(Lst.Items.Count - 1).SubItems.Add(65).Text = Format(Val(TxtTds.Text), "0.00")
            ' The item row is complete at this point. The stone rows are copied only after a valid
            ' code was found, so a refused line copies no stones either.
            Lst = Nothing

            I = 0
            LstTemp = LstStone
            ' Each row of LstSt is appended to LstStone, which keeps the stones of every line
            ' entered so far. When LstSt is empty, the loop does not run and the item has no stone
            ' rows.
            For I = I To LstSt.Items.Count - 1

                ' Each stone row gets its own serial as its text, one more than the rows already
                ' in LstStone.
                LstTemp.Items.Add(LstTemp.Items.Count + 1)
                ' Source column k + 1 is copied into Add(k), so the stone rows keep LstSt's column
                ' layout shifted the same way as the item row. Every copied value is trimmed, and
                ' LstSt must have at least 63 subitems per row or the indexing fails.
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(0).Text = Trim(LstSt.Items(I).SubItems(1).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(1).Text = Trim(LstSt.Items(I).SubItems(2).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(2).Text = Trim(LstSt.Items(I).SubItems(3).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(3).Text = Trim(LstSt.Items(I).SubItems(4).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(4).Text = Trim(LstSt.Items(I).SubItems(5).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(5).Text = Trim(LstSt.Items(I).SubItems(6).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(6).Text = Trim(LstSt.Items(I).SubItems(7).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(7).Text = Trim(LstSt.Items(I).SubItems(8).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(8).Text = Trim(LstSt.Items(I).SubItems(9).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(9).Text = Trim(LstSt.Items(I).SubItems(10).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(10).Text = Trim(LstSt.Items(I).SubItems(11).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(11).Text = Trim(LstSt.Items(I).SubItems(12).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(12).Text = Trim(LstSt.Items(I).SubItems(13).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(13).Text = Trim(LstSt.Items(I).SubItems(14).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(14).Text = Trim(LstSt.Items(I).SubItems(15).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(15).Text = Trim(LstSt.Items(I).SubItems(16).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(16).Text = Trim(LstSt.Items(I).SubItems(17).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(17).Text = Trim(LstSt.Items(I).SubItems(18).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(18).Text = Trim(LstSt.Items(I).SubItems(19).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(19).Text = Trim(LstSt.Items(I).SubItems(20).Text)
                ' The stone row's own line number in SubItems(21) is not copied from LstSt. It is
                ' replaced with StoneLine so the stone belongs to the line just added, whether
                ' that is a fresh number or the preset IntLineSet.
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(20).Text = StoneLine
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(21).Text = Trim(LstSt.Items(I).SubItems(22).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(22).Text = Trim(LstSt.Items(I).SubItems(23).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(23).Text = Trim(LstSt.Items(I).SubItems(24).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(24).Text = Trim(LstSt.Items(I).SubItems(25).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(25).Text = Trim(LstSt.Items(I).SubItems(26).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(26).Text = Trim(LstSt.Items(I).SubItems(27).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(27).Text = Trim(LstSt.Items(I).SubItems(28).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(28).Text = Trim(LstSt.Items(I).SubItems(29).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(29).Text = Trim(LstSt.Items(I).SubItems(30).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(30).Text = Trim(LstSt.Items(I).SubItems(31).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(31).Text = Trim(LstSt.Items(I).SubItems(32).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(32).Text = Trim(LstSt.Items(I).SubItems(33).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(33).Text = Trim(LstSt.Items(I).SubItems(34).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(34).Text = Trim(LstSt.Items(I).SubItems(35).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(35).Text = Trim(LstSt.Items(I).SubItems(36).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(36).Text = Trim(LstSt.Items(I).SubItems(37).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(37).Text = Trim(LstSt.Items(I).SubItems(38).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(38).Text = Trim(LstSt.Items(I).SubItems(39).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(39).Text = Trim(LstSt.Items(I).SubItems(40).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(40).Text = Trim(LstSt.Items(I).SubItems(41).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(41).Text = Trim(LstSt.Items(I).SubItems(42).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(42).Text = Trim(LstSt.Items(I).SubItems(43).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(43).Text = Trim(LstSt.Items(I).SubItems(44).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(44).Text = Trim(LstSt.Items(I).SubItems(45).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(45).Text = Trim(LstSt.Items(I).SubItems(46).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(46).Text = Trim(LstSt.Items(I).SubItems(47).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(47).Text = Trim(LstSt.Items(I).SubItems(48).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(48).Text = Trim(LstSt.Items(I).SubItems(49).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(49).Text = Trim(LstSt.Items(I).SubItems(50).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(50).Text = Trim(LstSt.Items(I).SubItems(51).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(51).Text = Trim(LstSt.Items(I).SubItems(52).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(52).Text = Trim(LstSt.Items(I).SubItems(53).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(53).Text = Trim(LstSt.Items(I).SubItems(54).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(54).Text = Trim(LstSt.Items(I).SubItems(55).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(55).Text = Trim(LstSt.Items(I).SubItems(56).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(56).Text = Trim(LstSt.Items(I).SubItems(57).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(57).Text = Trim(LstSt.Items(I).SubItems(58).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(58).Text = Trim(LstSt.Items(I).SubItems(59).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(59).Text = Trim(LstSt.Items(I).SubItems(60).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(60).Text = Trim(LstSt.Items(I).SubItems(61).Text)
                LstTemp.Items(LstTemp.Items.Count - 1).SubItems.Add(61).Text = Trim(LstSt.Items(I).SubItems(62).Text)
            Next
            ' IntLineSet is cleared so the next Enter gets a new line number from the counter
            ' instead of reusing the preset one.
            IntLineSet = 0  'CLEAR IT SO THAT LI-NE-SET NO LAYERED
            ' Restoring StoneLine from Pcode undoes the temporary IntLineSet value and keeps the
            ' advanced counter in the normal case, so the next new line continues from the right
            ' number.
            StoneLine = Pcode
            ' cls() and Calc() run only after both lists have been updated, and focus then moves
            ' to the tag number box for the next entry.
            cls()
            Calc()
            TxtTagNo.Focus()
            LstTemp = Nothing
        End If
    End Sub

End Class
