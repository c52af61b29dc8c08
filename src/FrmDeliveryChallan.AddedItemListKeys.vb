' Handles keyboard actions on the list of lines already added to the delivery challan, where each
' LstAdd row is tied to its stone rows in LstStone by a shared key in column 21. Delete drops the
' selected line with every stone row carrying the same key, renumbers both lists and reruns Calc.
' Enter loads the line back into the entry boxes and product combos and copies its stones into
' LstSt. It then removes the line and its stones from the added lists the same way. The form-level
' IntLineSet carries that key between these steps, and a focus handler for TxtOPWt passes the box
' to BackColorSk.
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only when a row is selected, and only on the first selected row; for any other key it
    ''' merely clears IntLineSet. Both branches keep two rules: row Text holds a 1-based position,
    ''' and column 21 links a line to its stones. Both branches end with Calc, so totals follow the
    ''' trimmed lists.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim I As Integer
        Dim l As Integer
        ' Cleared on every key press so a key left by an earlier action cannot match stone rows;
        ' each branch sets it again before using it.
        IntLineSet = Nothing
        With LstAdd
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                ' The key must be read before Remove, because afterwards the row is gone; Val
                ' turns a blank or non-numeric cell into 0.
                IntLineSet = Val(.SelectedItems(0).SubItems(21).Text)
                .SelectedItems(0).Remove()
                ' Renumbers the remaining rows so Text stays a 1-based sequence, e.g. deleting row
                ' 2 of 4 leaves rows reading 1, 2, 3; an empty list skips the loop.
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
' The scan restarts from the top after each removal, because RemoveAt shifts later rows up and the
' For bound is fixed when the loop starts. With stones for the key at rows 1 and 2, carrying on
' would skip the shifted row and then index past the end. The label is reached again until a full
' pass finds no match.
LOOP1:
                For I = 0 To LstStone.Items.Count - 1
                    If LstStone.Items(I).SubItems(21).Text = IntLineSet Then
                        LstStone.Items.RemoveAt(I)
                        GoTo LOOP1
                    End If
                Next
                For I = 1 To LstStone.Items.Count
                    LstStone.Items(I - 1).Text = I
                Next
                IntLineSet = Nothing
                ' Totals are recomputed only after both lists have been trimmed.
                Calc()
            ElseIf e.KeyCode = Keys.Enter And .SelectedItems.Count > 0 Then
                ' The index is kept in l so every field below reads from the same row; that row is
                ' removed only after all its values and stones are copied out.
                l = .SelectedItems(0).Index
                cls()
                ' Rebuilds the product combo from the Product records whose code equals column 1
                ' and selects the first entry; if nothing matches, the combo stays empty and its
                ' text is not set.
                CmbProduct = FillComboBox1(CmbProduct, "Select ProName Name,ProCode Code from Product where Procode=" & Val(.Items(l).SubItems(1).Text) & "", MainCon, "", 1)
                If CmbProduct.Items.Count > 0 Then CmbProduct.Text = CmbProduct.Items(0)
                ' Same as the product combo, keyed on the sub product code in column 2.
                CmbSubProduct = FillComboBox1(CmbSubProduct, "Select SubProName Name,SubCode Code from SubProduct where Subcode=" & Val(.Items(l).SubItems(2).Text) & "", MainCon, "", 1)
                If CmbSubProduct.Items.Count > 0 Then CmbSubProduct.Text = CmbSubProduct.Items(0)
                ' Columns are read by fixed position, so the layout written when a line is added
                ' must match these indexes. The columns are not in entry order, e.g. tax is at 14,
                ' TCS and TDS amounts at 64 and 66, and their rates at 63 and 65.
                TxtPieces.Text = .Items(l).SubItems(3).Text
                TxtWeight.Text = .Items(l).SubItems(4).Text
                TxtPurity.Text = .Items(l).SubItems(5).Text
                TxtPureWeight.Text = .Items(l).SubItems(6).Text
                TxtRate.Text = .Items(l).SubItems(7).Text
                TxtAmount.Text = .Items(l).SubItems(8).Text
                TxtMc.Text = .Items(l).SubItems(9).Text
                TxtOthers.Text = .Items(l).SubItems(10).Text
                TxtTax.Text = .Items(l).SubItems(14).Text
                TxtTcs.Text = .Items(l).SubItems(64).Text
                TxtTds.Text = .Items(l).SubItems(66).Text
                TxtTotal.Text = .Items(l).SubItems(15).Text
                TxtWastage.Text = .Items(l).SubItems(16).Text
                TxtAlloy.Text = .Items(l).SubItems(61).Text
                TxtTagNo.Text = .Items(l).SubItems(62).Text
                TxtLessWt.Text = .Items(l).SubItems(17).Text
                TxtNetWt.Text = .Items(l).SubItems(18).Text
                TxtMc.Text = .Items(l).SubItems(19).Text
                TxtHallMark.Text = .Items(l).SubItems(20).Text
                TxtMCfix.Text = .Items(l).SubItems(23).Text
                TxtMCgm.Text = .Items(l).SubItems(24).Text
                TxtMCpcs.Text = .Items(l).SubItems(25).Text
                TxtMCper.Text = .Items(l).SubItems(26).Text
                TxtHMfix.Text = .Items(l).SubItems(27).Text
                TxtHMgm.Text = .Items(l).SubItems(28).Text
                TxtHMpcs.Text = .Items(l).SubItems(29).Text
                TxtHMper.Text = .Items(l).SubItems(30).Text
                TxtWasFix.Text = .Items(l).SubItems(31).Text
                TxtWasgm.Text = .Items(l).SubItems(32).Text
                TxtWasPcs.Text = .Items(l).SubItems(33).Text
                TxtWasPer.Text = .Items(l).SubItems(34).Text
                TxtTotStWt.Text = .Items(l).SubItems(35).Text
                TxtTotDiaWt.Text = .Items(l).SubItems(36).Text
                TxtTotStAmt.Text = .Items(l).SubItems(37).Text
                TxtTotDiaAmt.Text = .Items(l).SubItems(38).Text
                TxtTaxPer.Text = .Items(l).SubItems(39).Text
                TxtTcsPer.Text = .Items(l).SubItems(63).Text
                TxtTdsPer.Text = .Items(l).SubItems(65).Text
                TxtStnTax.Text = .Items(l).SubItems(41).Text
                TxtDiaTax.Text = .Items(l).SubItems(42).Text
                TxtTotDiaWtTot.Text = .Items(l).SubItems(45).Text
                TxtTotDiaWtCt.Text = .Items(l).SubItems(46).Text
                TxtTotDiaWtGm.Text = .Items(l).SubItems(47).Text
                TxtTotStWtTot.Text = .Items(l).SubItems(48).Text
                TxtTotStWtCt.Text = .Items(l).SubItems(49).Text
                TxtTotStWtGm.Text = .Items(l).SubItems(50).Text
                TxtOthRemarks.Text = .Items(l).SubItems(51).Text
                TxtRemarks.Text = .Items(l).SubItems(52).Text
                TxtThreadWt.Text = .Items(l).SubItems(53).Text
                TxtTotStnPcs.Text = .Items(l).SubItems(54).Text
                TxtTotDiaPcs.Text = .Items(l).SubItems(55).Text
                TxtPurit.Text = .Items(l).SubItems(58).Text
                ' The key for this line's stones is read now, while the row still exists; it is
                ' used both to copy the stones and later to remove them.
                IntLineSet = Val(.Items(l).SubItems(21).Text)
                For I = 0 To LstStone.Items.Count - 1
                    ' Only stones whose column 21 matches the line's key are copied, and LstSt is
                    ' made visible only when at least one matches.
                    If LstStone.Items(I).SubItems(21).Text = IntLineSet Then
                        LstSt.Visible = True
                        With LstSt
                            ' The new row's Text is its 1-based position in LstSt. Each
                            ' SubItems.Add below appends one column, and its argument is only
                            ' starting text that is overwritten at once. The k-th Add therefore
                            ' fills column k: column 1 gets stone column 1, and so on up to column
                            ' 20.
                            .Items.Add(.Items.Count + 1)
                            .Items(.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(I).SubItems(1).Text)
                            .Items(.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(I).SubItems(2).Text)
                            .Items(.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(I).SubItems(3).Text)
                            .Items(.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(I).SubItems(4).Text)
                            .Items(.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(I).SubItems(5).Text)
                            .Items(.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(I).SubItems(6).Text)
                            .Items(.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(I).SubItems(7).Text)
                            .Items(.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(I).SubItems(8).Text)
                            .Items(.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(I).SubItems(9).Text)
                            .Items(.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(I).SubItems(10).Text)
                            .Items(.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(I).SubItems(11).Text)
                            .Items(.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(I).SubItems(12).Text)
                            .Items(.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items(I).SubItems(13).Text)
                            .Items(.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(I).SubItems(14).Text)
                            .Items(.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(I).SubItems(15).Text)
                            .Items(.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(I).SubItems(16).Text)
                            .Items(.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(I).SubItems(17).Text)
                            .Items(.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(I).SubItems(18).Text)
                            .Items(.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(I).SubItems(19).Text)
                            .Items(.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(I).SubItems(20).Text)
                            ' Column 21, the link key, is written as 0 in the copy rather than
                            ' carried over, so while in LstSt the stones no longer carry this
                            ' line's key.
                            .Items(.Items.Count - 1).SubItems.Add(20).Text = 0
                            ' From here the copy is column for column again, ending with column 62
                            ' taken from stone column 62, with each value trimmed.
                            .Items(.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(I).SubItems(22).Text)
                            .Items(.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items(I).SubItems(23).Text)
                            .Items(.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items(I).SubItems(24).Text)
                            .Items(.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(I).SubItems(25).Text)
                            .Items(.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(I).SubItems(26).Text)
                            .Items(.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(I).SubItems(27).Text)
                            .Items(.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(I).SubItems(28).Text)
                            .Items(.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(I).SubItems(29).Text)
                            .Items(.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(I).SubItems(30).Text)
                            .Items(.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(I).SubItems(31).Text)
                            .Items(.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(I).SubItems(32).Text)
                            .Items(.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(I).SubItems(33).Text)
                            .Items(.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(I).SubItems(34).Text)
                            .Items(.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(I).SubItems(35).Text)
                            .Items(.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items(I).SubItems(36).Text)
                            .Items(.Items.Count - 1).SubItems.Add(36).Text = Trim(LstStone.Items(I).SubItems(37).Text)
                            .Items(.Items.Count - 1).SubItems.Add(37).Text = Trim(LstStone.Items(I).SubItems(38).Text)
                            .Items(.Items.Count - 1).SubItems.Add(38).Text = Trim(LstStone.Items(I).SubItems(39).Text)
                            .Items(.Items.Count - 1).SubItems.Add(39).Text = Trim(LstStone.Items(I).SubItems(40).Text)
                            .Items(.Items.Count - 1).SubItems.Add(40).Text = Trim(LstStone.Items(I).SubItems(41).Text)
                            .Items(.Items.Count - 1).SubItems.Add(41).Text = Trim(LstStone.Items(I).SubItems(42).Text)
                            .Items(.Items.Count - 1).SubItems.Add(42).Text = Trim(LstStone.Items(I).SubItems(43).Text)
                            .Items(.Items.Count - 1).SubItems.Add(43).Text = Trim(LstStone.Items(I).SubItems(44).Text)
                            .Items(.Items.Count - 1).SubItems.Add(44).Text = Trim(LstStone.Items(I).SubItems(45).Text)
                            .Items(.Items.Count - 1).SubItems.Add(45).Text = Trim(LstStone.Items(I).SubItems(46).Text)
                            .Items(.Items.Count - 1).SubItems.Add(46).Text = Trim(LstStone.Items(I).SubItems(47).Text)
                            .Items(.Items.Count - 1).SubItems.Add(47).Text = Trim(LstStone.Items(I).SubItems(48).Text)
                            .Items(.Items.Count - 1).SubItems.Add(48).Text = Trim(LstStone.Items(I).SubItems(49).Text)
                            .Items(.Items.Count - 1).SubItems.Add(49).Text = Trim(LstStone.Items(I).SubItems(50).Text)
                            .Items(.Items.Count - 1).SubItems.Add(50).Text = Trim(LstStone.Items(I).SubItems(51).Text)
                            .Items(.Items.Count - 1).SubItems.Add(51).Text = Trim(LstStone.Items(I).SubItems(52).Text)
                            .Items(.Items.Count - 1).SubItems.Add(52).Text = Trim(LstStone.Items(I).SubItems(53).Text)
                            .Items(.Items.Count - 1).SubItems.Add(53).Text = Trim(LstStone.Items(I).SubItems(54).Text)
                            .Items(.Items.Count - 1).SubItems.Add(54).Text = Trim(LstStone.Items(I).SubItems(55).Text)
                            .Items(.Items.Count - 1).SubItems.Add(55).Text = Trim(LstStone.Items(I).SubItems(56).Text)
                            .Items(.Items.Count - 1).SubItems.Add(56).Text = Trim(LstStone.Items(I).SubItems(57).Text)
                            .Items(.Items.Count - 1).SubItems.Add(57).Text = Trim(LstStone.Items(I).SubItems(58).Text)
                            .Items(.Items.Count - 1).SubItems.Add(58).Text = Trim(LstStone.Items(I).SubItems(59).Text)
                            .Items(.Items.Count - 1).SubItems.Add(59).Text = Trim(LstStone.Items(I).SubItems(60).Text)
                            .Items(.Items.Count - 1).SubItems.Add(60).Text = Trim(LstStone.Items(I).SubItems(61).Text)
                            .Items(.Items.Count - 1).SubItems.Add(61).Text = Trim(LstStone.Items(I).SubItems(62).Text)

                        End With
                    End If
                Next
                ' The line is removed only after its values and stones have been copied, then the
                ' list is renumbered as in the Delete branch.
                .Items.RemoveAt(l)
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                '=========================DELETING STONES FROM LSTSTONE
LOOP3:
                ' Uses the same restart-on-removal scan as the Delete branch, here clearing the
                ' stone rows that were just copied into LstSt.
                For I = 0 To LstStone.Items.Count - 1
                    If LstStone.Items(I).SubItems(21).Text = IntLineSet Then
                        LstStone.Items.RemoveAt(I)
                        GoTo LOOP3
                    End If
                Next
                For I = 1 To LstStone.Items.Count
                    LstStone.Items(I - 1).Text = I
                Next
                ' Totals are recomputed without the line, and focus then moves to the pieces box
                ' so the reloaded values can be edited.
                Calc()
                TxtPieces.Focus()

            End If
        End With
    End Sub


    ''' <summary>
    ''' Whenever TxtOPWt gains focus, the box itself is passed to BackColorSk along with the value
    ''' 1.
    ''' </summary>
    Private Sub TxtOPWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOPWt.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
