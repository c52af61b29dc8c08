' Handles keys pressed on the list of added transaction lines (LstAdd) and keeps the companion
' stone list (LstStone) in step with it. Each LstAdd row and its stone rows in LstStone share a
' line-set number in subitem 21, and IntLineSet holds that number while the handler works. Delete
' drops the selected line and all of its stones. Enter loads the selected line back into the entry
' fields, copies its stones into LstSt, and then drops the line and its stones in the same way.
' Both paths renumber the serial text of both lists before calling Calc, and the TxtOPWt focus
' handler is separate from this flow.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only SelectedItems(0) is used, so with several rows selected just the first is deleted or
    ''' loaded.
    ''' </summary>
    Private Sub LstAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
        Dim I As Integer
        Dim J As Integer
        ' IntLineSet is cleared first so that any key other than Delete or Enter leaves it at 0.
        ' The Delete path clears it again at the end, while the Enter path leaves it holding the
        ' loaded line's number.
        IntLineSet = 0
        If e.KeyCode = Keys.Delete And LstAdd.SelectedItems.Count > 0 Then
            ' The line-set number must be read before Remove, because the row is gone afterward.
            ' Val turns the subitem text into a number so it can be matched against the stone rows
            ' below.
            IntLineSet = Val(LstAdd.SelectedItems.Item(0).SubItems(21).Text)
            LstAdd.SelectedItems.Item(0).Remove()
            ' Item Text is a 1-based serial, so after a removal every row is rewritten to keep the
            ' serials contiguous; for example, rows 1, 2, 3 with row 2 deleted become 1, 2.
            For J = 1 To LstAdd.Items.Count
                LstAdd.Items(J - 1).Text = J
            Next J
' The For bound is fixed when the loop starts, so a removal shifts later rows and the loop would
' run past the end. After each removal the scan therefore jumps back here and starts again at
' index 0. It stops only when a full pass finds no stone row whose subitem 21 equals IntLineSet.
SS:
            For J = 0 To LstStone.Items.Count - 1
                If LstStone.Items(J).SubItems(21).Text = IntLineSet Then
                    LstStone.Items.RemoveAt(J)
                    GoTo SS
                End If
            Next
            ' Stone serials are renumbered the same way, since rows may have been removed from
            ' anywhere in the list.
            For J = 1 To LstStone.Items.Count
                LstStone.Items(J - 1).Text = J
            Next J
            IntLineSet = 0
            ' Calc runs only after both the line and its stones are gone, so it works on the
            ' trimmed lists.
            Calc()
        ElseIf e.KeyCode = Keys.Enter And LstAdd.SelectedItems.Count > 0 Then
            I = LstAdd.SelectedItems.Item(0).Index
            cls()
            ' Val makes the product code from subitem 1 a number before it is joined into the
            ' query. If the combo then has any item, the first one becomes its text.
            CmbProduct = conset.FillComboBox1(CmbProduct, "Select ProName Name,ProCode Code from Product with (nolock) where Procode=" & Val(LstAdd.Items(I).SubItems(1).Text), MainCon, "", 1)
            If CmbProduct.Items.Count > 0 Then
                CmbProduct.Text = CmbProduct.Items(0)
            End If
            ' The sub-product combo is refilled the same way from subitem 2.
            CmbSubProduct = conset.FillComboBox1(CmbSubProduct, "Select SubProName Name,SubCode Code from SubProduct with (nolock) where Subcode=" & Val(LstAdd.Items(I).SubItems(2).Text), MainCon, "", 1)
            If CmbSubProduct.Items.Count > 0 Then
                CmbSubProduct.Text = CmbSubProduct.Items(0)
            End If
            TxtPieces.Text = LstAdd.Items(I).SubItems(3).Text
            TxtWeight.Text = LstAdd.Items(I).SubItems(4).Text
            TxtPurity.Text = LstAdd.Items(I).SubItems(5).Text
            TxtPureWeight.Text = LstAdd.Items(I).SubItems(6).Text
            TxtRate.Text = LstAdd.Items(I).SubItems(7).Text
            TxtAmount.Text = LstAdd.Items(I).SubItems(8).Text
            ' TxtSAmount and TxtSTax receive numbers rather than .Text. TxtSTax is column 14 less
            ' the sum of columns 41 and 42, the same columns loaded into TxtTax, TxtStnTax and
            ' TxtDiaTax below. For example, 300 − (20 + 30) gives 250.
            TxtSAmount = Val(LstAdd.Items(I).SubItems(8).Text)
            TxtSTax = Val(LstAdd.Items(I).SubItems(14).Text) - Val(Val(LstAdd.Items(I).SubItems(41).Text) + Val(LstAdd.Items(I).SubItems(42).Text))
            ' TxtMc is set again from column 19 further down, so the value it shows after this
            ' handler is column 19's.
            TxtMc.Text = LstAdd.Items(I).SubItems(9).Text
            TxtOthers.Text = LstAdd.Items(I).SubItems(10).Text
            TxtTax.Text = LstAdd.Items(I).SubItems(14).Text
            ' Columns 61 to 66 are spread across the fields rather than kept in order, so the
            ' column-to-field mapping must match wherever LstAdd rows are built.
            TxtTcs.Text = LstAdd.Items(I).SubItems(64).Text
            TxtTds.Text = LstAdd.Items(I).SubItems(66).Text
            TxtTotal.Text = LstAdd.Items(I).SubItems(15).Text
            TxtWastage.Text = LstAdd.Items(I).SubItems(16).Text
            TxtAlloy.Text = LstAdd.Items(I).SubItems(61).Text
            TxtTagNo.Text = LstAdd.Items(I).SubItems(62).Text
            TxtLessWt.Text = LstAdd.Items(I).SubItems(17).Text
            TxtNetWt.Text = LstAdd.Items(I).SubItems(18).Text
            TxtMc.Text = LstAdd.Items(I).SubItems(19).Text
            TxtHallMark.Text = LstAdd.Items(I).SubItems(20).Text
            TxtMCfix.Text = LstAdd.Items(I).SubItems(23).Text
            TxtMCgm.Text = LstAdd.Items(I).SubItems(24).Text
            TxtMCpcs.Text = LstAdd.Items(I).SubItems(25).Text
            TxtMCper.Text = LstAdd.Items(I).SubItems(26).Text
            TxtHMfix.Text = LstAdd.Items(I).SubItems(27).Text
            TxtHMgm.Text = LstAdd.Items(I).SubItems(28).Text
            TxtHMpcs.Text = LstAdd.Items(I).SubItems(29).Text
            TxtHMper.Text = LstAdd.Items(I).SubItems(30).Text
            TxtWasFix.Text = LstAdd.Items(I).SubItems(31).Text
            TxtWasgm.Text = LstAdd.Items(I).SubItems(32).Text
            TxtWasPcs.Text = LstAdd.Items(I).SubItems(33).Text
            TxtWasPer.Text = LstAdd.Items(I).SubItems(34).Text
            TxtTotStWt.Text = LstAdd.Items(I).SubItems(35).Text
            TxtTotDiaWt.Text = LstAdd.Items(I).SubItems(36).Text
            TxtTotStAmt.Text = LstAdd.Items(I).SubItems(37).Text
            TxtTotDiaAmt.Text = LstAdd.Items(I).SubItems(38).Text
            TxtTaxPer.Text = LstAdd.Items(I).SubItems(39).Text
            TxtTcsPer.Text = LstAdd.Items(I).SubItems(63).Text
            TxtTdsPer.Text = LstAdd.Items(I).SubItems(65).Text
            TxtStnTax.Text = LstAdd.Items(I).SubItems(41).Text
            TxtDiaTax.Text = LstAdd.Items(I).SubItems(42).Text
            TxtTotDiaWtTot.Text = LstAdd.Items(I).SubItems(45).Text
            TxtTotDiaWtCt.Text = LstAdd.Items(I).SubItems(46).Text
            TxtTotDiaWtGm.Text = LstAdd.Items(I).SubItems(47).Text
            TxtTotStWtTot.Text = LstAdd.Items(I).SubItems(48).Text
            TxtTotStWtCt.Text = LstAdd.Items(I).SubItems(49).Text
            TxtTotStWtGm.Text = LstAdd.Items(I).SubItems(50).Text
            TxtOthRemarks.Text = LstAdd.Items(I).SubItems(51).Text
            TxtRemarks.Text = LstAdd.Items(I).SubItems(52).Text
            TxtThreadWt.Text = LstAdd.Items(I).SubItems(53).Text
            TxtTotStnPcs.Text = LstAdd.Items(I).SubItems(54).Text
            TxtTotDiaPcs.Text = LstAdd.Items(I).SubItems(55).Text
            TxtPurit.Text = LstAdd.Items(I).SubItems(58).Text
            ' This reloads the line-set number of the row being edited so that its stones can be
            ' found in LstStone.
            IntLineSet = Val(LstAdd.Items(I).SubItems(21).Text)
            ' Every stone row of this line is appended to LstSt, which is made visible. LstSt is
            ' not emptied here, so the copies are added after any rows it already holds.
            For J = 0 To LstStone.Items.Count - 1
                If LstStone.Items(J).SubItems(21).Text = IntLineSet Then
                    LstSt.Visible = True
                    ' The new row's text is its 1-based position in LstSt.
                    LstSt.Items.Add(LstSt.Items.Count + 1)
                    ' The argument passed to SubItems.Add only becomes the new subitem's text,
                    ' which is replaced at once. Column positions are kept, so LstSt subitem k
                    ' receives the trimmed LstStone subitem k for each k from 1 to 62, except 21.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(0).Text = Trim(LstStone.Items(J).SubItems(1).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(1).Text = Trim(LstStone.Items(J).SubItems(2).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(2).Text = Trim(LstStone.Items(J).SubItems(3).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(3).Text = Trim(LstStone.Items(J).SubItems(4).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(4).Text = Trim(LstStone.Items(J).SubItems(5).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(5).Text = Trim(LstStone.Items(J).SubItems(6).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(6).Text = Trim(LstStone.Items(J).SubItems(7).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(7).Text = Trim(LstStone.Items(J).SubItems(8).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(8).Text = Trim(LstStone.Items(J).SubItems(9).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(9).Text = Trim(LstStone.Items(J).SubItems(10).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(10).Text = Trim(LstStone.Items(J).SubItems(11).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(11).Text = Trim(LstStone.Items(J).SubItems(12).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(12).Text = Trim(LstStone.Items(J).SubItems(13).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(13).Text = Trim(LstStone.Items(J).SubItems(14).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(14).Text = Trim(LstStone.Items(J).SubItems(15).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(15).Text = Trim(LstStone.Items(J).SubItems(16).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(16).Text = Trim(LstStone.Items(J).SubItems(17).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(17).Text = Trim(LstStone.Items(J).SubItems(18).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(18).Text = Trim(LstStone.Items(J).SubItems(19).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(19).Text = Trim(LstStone.Items(J).SubItems(20).Text)
                    ' Subitem 21 carries the line-set number, and writing 0 here leaves the copied
                    ' stone unattached to the line that is about to be removed.
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(20).Text = 0
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(21).Text = Trim(LstStone.Items(J).SubItems(22).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(22).Text = Trim(LstStone.Items(J).SubItems(23).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(23).Text = Trim(LstStone.Items(J).SubItems(24).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(24).Text = Trim(LstStone.Items(J).SubItems(25).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(25).Text = Trim(LstStone.Items(J).SubItems(26).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(26).Text = Trim(LstStone.Items(J).SubItems(27).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(27).Text = Trim(LstStone.Items(J).SubItems(28).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(28).Text = Trim(LstStone.Items(J).SubItems(29).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(29).Text = Trim(LstStone.Items(J).SubItems(30).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(30).Text = Trim(LstStone.Items(J).SubItems(31).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(31).Text = Trim(LstStone.Items(J).SubItems(32).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(32).Text = Trim(LstStone.Items(J).SubItems(33).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(33).Text = Trim(LstStone.Items(J).SubItems(34).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(34).Text = Trim(LstStone.Items(J).SubItems(35).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(35).Text = Trim(LstStone.Items(J).SubItems(36).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(36).Text = Trim(LstStone.Items(J).SubItems(37).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(37).Text = Trim(LstStone.Items(J).SubItems(38).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(38).Text = Trim(LstStone.Items(J).SubItems(39).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(39).Text = Trim(LstStone.Items(J).SubItems(40).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(40).Text = Trim(LstStone.Items(J).SubItems(41).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(41).Text = Trim(LstStone.Items(J).SubItems(42).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(42).Text = Trim(LstStone.Items(J).SubItems(43).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(43).Text = Trim(LstStone.Items(J).SubItems(44).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(44).Text = Trim(LstStone.Items(J).SubItems(45).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(45).Text = Trim(LstStone.Items(J).SubItems(46).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(46).Text = Trim(LstStone.Items(J).SubItems(47).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(47).Text = Trim(LstStone.Items(J).SubItems(48).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(48).Text = Trim(LstStone.Items(J).SubItems(49).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(49).Text = Trim(LstStone.Items(J).SubItems(50).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(50).Text = Trim(LstStone.Items(J).SubItems(51).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(51).Text = Trim(LstStone.Items(J).SubItems(52).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(52).Text = Trim(LstStone.Items(J).SubItems(53).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(53).Text = Trim(LstStone.Items(J).SubItems(54).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(54).Text = Trim(LstStone.Items(J).SubItems(55).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(55).Text = Trim(LstStone.Items(J).SubItems(56).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(56).Text = Trim(LstStone.Items(J).SubItems(57).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(57).Text = Trim(LstStone.Items(J).SubItems(58).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(58).Text = Trim(LstStone.Items(J).SubItems(59).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(59).Text = Trim(LstStone.Items(J).SubItems(60).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(60).Text = Trim(LstStone.Items(J).SubItems(61).Text)
                    LstSt.Items(LstSt.Items.Count - 1).SubItems.Add(61).Text = Trim(LstStone.Items(J).SubItems(62).Text)
                End If
            Next
            ' The line leaves LstAdd only after all of its columns and stones have been read
            ' through index I. Removing it earlier would make those reads hit the next row.
            LstAdd.Items.RemoveAt(I)
            For J = 1 To LstAdd.Items.Count
                LstAdd.Items(J - 1).Text = J
            Next J
' The same restart-from-zero scan as in the Delete path removes every stone row of this line, now
' that their copies sit in LstSt.
l22:
            For J = 0 To LstStone.Items.Count - 1
                If LstStone.Items(J).SubItems(21).Text = IntLineSet Then
                    LstStone.Items.RemoveAt(J)
                    GoTo l22
                End If
            Next

            ' Stone serials are made contiguous again after the removals.
            For J = 1 To LstStone.Items.Count
                LstStone.Items(J - 1).Text = J
            Next J
            ' Totals are recomputed without the loaded line, and focus moves to the pieces field
            ' so that editing of the reloaded line can begin.
            Calc()
            TxtPieces.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When TxtOPWt gains focus, the control is passed with 1 to BackColorSk.
    ''' </summary>
    Private Sub TxtOPWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOPWt.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
