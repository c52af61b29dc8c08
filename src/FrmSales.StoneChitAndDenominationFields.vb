' Handles keyboard and focus events for the sales form's stone-entry fields, the stone and
' purchase-stone lists, several payment and chit fields, and the cash-denomination panel. Most
' Enter handlers call BackColorSk with 1 and most Leave handlers call it with 0. Many fields
' swallow every key, so their text changes only through code. Enter on a stone-list row copies the
' row back into the entry fields, reloads the product, sub-product and size combos from codes
' stored after a backtick, removes the row, renumbers the serial column and calls Calc. FillDisc
' reads one discount row by branch, net weight and sub-product, and a denomination quantity feeds
' its note total and Tot.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Leave handlers below for the stone combos and text boxes all call BackColorSk with 0,
    ''' the value the Enter handlers pair with 1.
    ''' </summary>
    Private Sub CboStSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSubcode.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCW.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStSize.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStPcs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStPcs.KeyPress
        ' IsNumeric on a single character accepts only digits; code 8 is Backspace, and "." is let
        ' through for decimals. Any other key is marked handled, so it never reaches the box. The
        ' check is per keystroke, so more than one dot can still be typed.
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtStPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStPcs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSTRate.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtStRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSTRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStWt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStWt.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtStWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStTaxs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStTaxs.KeyPress
        If Not IsNumeric(e.KeyChar) And Not Asc(e.KeyChar) = 8 And Not e.KeyChar = "." Then
            e.Handled = True
        End If
    End Sub

    Private Sub TxtStTaxs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStTaxs.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtStAmt.KeyPress
        ' Every typed character is swallowed, so the stone amount is set only by code, such as the
        ' Return branch of LstSt_KeyDown, which copies column 18.
        e.Handled = True
    End Sub

    Private Sub TxtStAmt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStAmt.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Escape returns focus to the product combo. Return pulls the selected row back into the entry
    ''' fields for editing and removes it from the list. Delete only removes it. Both of the last
    ''' two need a selected row and end by renumbering and calling Calc.
    ''' </summary>
    Private Sub LstSt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSt.KeyDown
        Dim Ro As Integer = 0
        Dim L = LstSt
        Dim I As Integer
        With L
            If e.KeyCode = Keys.Escape Then
                CboStProcode.Focus()
            ElseIf e.KeyCode = Keys.Return And .SelectedItems.Count > 0 Then
                With LstSt
                    I = .SelectedItems(0).Index
                    ' The formats fix the shown precision: pieces as a whole number, rate, amounts
                    ' and taxes with two places, weight with three. Val reads only the leading
                    ' number, so a text of "abc" gives 0 and shows as "0" or "0.00".
                    TxtStPcs.Text = Format(Val(.Items(I).SubItems(5).Text), "0")
                    TxtSTRate.Text = Format(Val(.Items(I).SubItems(7).Text), "0.00")
                    TxtStAmtWOTax.Text = Format(Val(.Items(I).SubItems(8).Text), "0.00")
                    TxtStTaxs.Text = Format(Val(.Items(I).SubItems(17).Text), "0.00")
                    TxtStAmt.Text = Format(Val(.Items(I).SubItems(18).Text), "0.00")
                    ' Column 12 holds the unit code. "C" picks CARAT and takes the weight from
                    ' column 20; "G" picks GRAM and any other value picks PIECES, and both take
                    ' the weight from column 19. Trim and UCase let " c" match as well.
                    If UCase(Trim(.Items(I).SubItems(12).Text)) = "C" Then
                        CboPCW.Text = "CARAT"
                        TxtStWt.Text = Format(Val(.Items(I).SubItems(20).Text), "0.000")

                    ElseIf UCase(Trim(.Items(I).SubItems(12).Text)) = "G" Then
                        CboPCW.Text = "GRAM"
                        TxtStWt.Text = Format(Val(.Items(I).SubItems(19).Text), "0.000")
                    Else
                        CboPCW.Text = "PIECES"
                        TxtStWt.Text = Format(Val(.Items(I).SubItems(19).Text), "0.000")
                    End If
                    ' The certificate text and the PC value come from columns 34 and 35. Appending
                    ' "" before Val keeps an empty cell reading as 0.
                    Certificate = Trim(.Items(I).SubItems(34).Text)
                    PC = Val(Trim(.Items(I).SubItems(35).Text & ""))
                    ' Column 9 holds text with the product code after a backtick. InStr finds the
                    ' backtick and Mid starts one past it, so "Ruby`15" gives Val("15") = 15. With
                    ' no backtick, InStr returns 0 and Mid starts at 1, so the whole text goes to
                    ' Val, and a name with no leading digits gives 0. The query lists only active
                    ' products whose metal is T or D.
                    CboStProcode = FillComboBox(CboStProcode, "select ProName Name,ProCode Code from Product with (nolock) where isnull(Active,'')<>'N' and isnull(metal,'') in('T','D') and Procode in(" & Val(Mid(.Items(I).SubItems(9).Text, InStr(Trim(.Items(I).SubItems(9).Text), "`") + 1)) & ") order by ProName", MainCon, "")
                    ' The first loaded item is selected. When the query returns no rows, the combo
                    ' keeps whatever text it had.
                    If CboStProcode.Items.Count > 0 Then CboStProcode.Text = CboStProcode.Items(0)
                    ' The sub-product code is taken from column 10 after the backtick in the same
                    ' way, and only active sub-products are listed.
                    CboStSubcode = FillComboBox(CboStSubcode, "select SubProName Name,Subcode Code from SubProduct with (nolock) where isnull(Active,'')<>'N' and Subcode=" & Val(Mid(.Items(I).SubItems(10).Text, InStr(Trim(.Items(I).SubItems(10).Text), "`") + 1)) & " order by SubProName", MainCon, "")
                    If CboStSubcode.Items.Count > 0 Then CboStSubcode.Text = CboStSubcode.Items(0)
                    ' FillComboBox1 is passed "NONE" and 1 here, unlike the other two calls, so
                    ' the size from column 27, when listed, is the last item.
                    CboStSize = FillComboBox1(CboStSize, "select SizeName Name,sizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N'  and SizeCode=" & Val(Mid(.Items(I).SubItems(27).Text, InStr(Trim(.Items(I).SubItems(27).Text), "`") + 1)) & " order by SizeName", MainCon, "NONE", 1)
                    If CboStSize.Items.Count > 0 Then CboStSize.Text = CboStSize.Items(CboStSize.Items.Count - 1)

                    .SelectedItems(0).Remove()
                    ' The first column is rewritten as a 1-based serial. With rows 1, 2 and 3,
                    ' removing row 2 leaves 1 and 2 rather than 1 and 3.
                    For I = 1 To .Items.Count
                        .Items(I - 1).Text = I
                    Next
                    ' Calc runs after the removal, so its result no longer includes the row now
                    ' held in the entry fields.
                    Calc()
                    TxtStPcs.Focus()
                End With
            ElseIf e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                ' The Delete path uses the same removal and renumbering as Return but leaves the
                ' entry fields untouched.
                .SelectedItems(0).Remove()
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Calc()
            End If
        End With

    End Sub

    Private Sub LstSt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LstSt.KeyPress
        ' Characters typed on the list are swallowed, so only the keys handled in KeyDown act on
        ' it.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Sets DiscFlag and DiscVal from the first discount row that matches the selected branch, the
    ''' net weight and the selected sub-product.
    ''' </summary>
    Private Sub FillDisc()
        ' Both values are cleared first, so when no row matches, no earlier discount carries over.
        DiscFlag = ""
        DiscVal = 0
        Dim dr As SqlDataReader
        ' The branch and sub-product codes are read after the backtick in their combo texts, as in
        ' LstSt_KeyDown. The net weight is formatted to three places and tested with BETWEEN,
        ' which includes both ends, so 12.3456 becomes 12.346 and matches a band of 12.346 to 15.
        ' Rows whose de is "Y" are skipped.
        dr = SKDATA("select * from DiscMaster where isnull(de,'')<>'Y' and isnull(Branch,0)=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and " & Format(Val(TxtNetWt.Text), "0.000") & " between fromweight and ToWeight and Subcode=" & Val(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1)) & " ", MainCon)
        ' Only the first matching row is used. If bands overlap, which row wins depends on the
        ' order the server returns them in.
        If dr.Read Then
            ' Appending "" turns a database null into an empty string before Trim and UCase.
            DiscFlag = UCase(Trim(dr("DiscFlag") & ""))
            ' The discount is rounded to three places by Format before it is stored.
            DiscVal = Format(Val(dr("Discount")), "0.000")
        End If
        dr.Close()
    End Sub


    Private Sub TxtCreditCard_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditCard.TextChanged

    End Sub

    Private Sub CboCreditCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCreditCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBank_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBank.SelectedIndexChanged

    End Sub

    Private Sub TxtCreditBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCreditBalance.TextChanged

    End Sub

    Private Sub TxtChitCard_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitCard.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtCheque_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCheque.TextChanged

    End Sub


    Private Sub MsfPU_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfPU.KeyPress

    End Sub

    Private Sub MsfChit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfChit.Click

    End Sub

    Private Sub TxtChitDiscount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitDiscount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtChitDiscount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtChitDiscount.KeyDown
        ' KeyDown catches keys such as Delete that raise no KeyPress, and KeyPress below catches
        ' typed characters. Together they stop the keyboard from editing the chit discount.
        e.Handled = True
    End Sub

    Private Sub TxtChitDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtChitDiscount.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtChitDiscount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitDiscount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtChitDiscount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtChitDiscount.TextChanged

    End Sub

    Private Sub TxtSlipNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSlipNo.TextChanged

    End Sub

    Private Sub CboCategoryCus_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryCus.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategoryCus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategoryCus.KeyDown
        ' Return moves on to the name field. F1 reloads the list with the distinct non-empty
        ' categories of customers whose de is not "Y".
        If e.KeyCode = Keys.Return Then
            TxtName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCategoryCus = FillComboBoxNormal(CboCategoryCus, "Select distinct Category from customer with (nolock) where isnull(Category,'')<>''  and isnull(de,'')<>'Y' Order By Category", MainCon, "")
        End If
    End Sub

    Private Sub CboCategoryCus_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryCus.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategoryCus_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategoryCus.SelectedIndexChanged

    End Sub

    Private Sub LstPurStone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstPurStone.KeyDown
        Dim I As Integer
        With LstPurStone
            ' Removing a purchase-stone row renumbers the serial column as LstSt does and then
            ' calls Calc, calc1 and calcS in that order.
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I = 1 To .Items.Count
                    .Items(I - 1).Text = I
                Next
                Calc()
                calc1()
                calcS()
            End If
        End With
    End Sub

    Private Sub TxtQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter rewrites the quantity with one decimal place, so "3" becomes "3.0" and "abc"
            ' becomes "0.0", then moves focus to the total.
            TxtQty.Text = Format(Val(TxtQty.Text), "0.0")
            TxtTotal.Focus()
        End If
    End Sub


    Private Sub TxtQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtQty_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty.TextChanged

    End Sub

    Private Sub TxtTotal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTotal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotal.KeyDown

    End Sub

    Private Sub TxtTotal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1000.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt1000.KeyDown
        ' This field and the other denomination and per-note total fields below swallow every key
        ' in both KeyDown and KeyPress, so code alone sets them. TxtQty1000_Leave reads Txt1000 as
        ' the value per note.
        e.Handled = True
    End Sub

    Private Sub Txt1000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1000.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1000.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub Txt1000_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1000.TextChanged

    End Sub

    Private Sub Txt1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt1.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt1.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt10.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt10.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt10.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt100.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt100.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt100_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt100.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt2.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt2.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt20.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt20.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt20.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt5.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt5.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt5.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt50.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt50.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt50.KeyPress
        e.Handled = True
    End Sub

    Private Sub Txt500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txt500.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub Txt500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Txt500.KeyDown
        e.Handled = True
    End Sub

    Private Sub Txt500_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Txt500.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot1.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot1.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot10_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot10.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot10.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot10.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot100_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot100.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot100_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot100.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot100_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot100.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot1000.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot1000.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot1000_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot1000.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot2.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot2.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot2.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot20_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot20.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot20_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot20.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot20_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot20.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot5.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot5.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot5.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot50_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot50.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot50_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot50.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot50_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot50.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTot500_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTot500.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtTot500_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTot500.KeyDown
        e.Handled = True
    End Sub

    Private Sub TxtTot500_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTot500.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtTotalAmt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTotalAmt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter closes the denomination panel after checking the counted total against the cash field.
    ''' Every other key is swallowed.
    ''' </summary>
    Private Sub TxtTotalAmt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTotalAmt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A zero total skips every check, so the panel can close with nothing counted.
            If Val(TxtTotalAmt.Text) <> 0 Then
                ' With no cash amount entered but a non-zero count, the user must confirm. Because
                ' DefaultButton2 makes No the default, pressing Enter on the message keeps the
                ' panel open.
                If Val(TxtCash.Text) = 0 Then
                    If MsgBox("Cash Denomonation Mismatch. Are You Allow?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                Else
                    ' Only a count below the cash amount asks for confirmation. With cash 5000, a
                    ' total of 4500 prompts and 5200 passes without a question.
                    If Val(TxtTotalAmt.Text) < Val(TxtCash.Text) Then
                        If MsgBox("Cash Denomonation Mismatch. Are You Allow?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' The panel is hidden and focus moves to the balance field only after every check
            ' passes or is confirmed.
            FrameDenomination.Visible = False
            TxtBalance.Focus()
        Else
            ' Marking other keys handled in KeyDown blocks editing keys such as Delete, and
            ' KeyPress below blocks typed characters.
            e.Handled = True
        End If
    End Sub

    Private Sub TxtTotalAmt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTotalAmt.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtQty1000_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1000.EnabledChanged

    End Sub

    Private Sub TxtQty1000_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1000.Enter
        BackColorSk(sender, 1)
        ' Extends the selection from the caret by the text's length. With the caret at the start
        ' this selects the whole count, so typing replaces it.
        TxtQty1000.SelectionLength = Len(TxtQty1000.Text)
    End Sub

    Private Sub TxtQty1000_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQty1000.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to the next denomination's quantity box.
            TxtQty500.Focus()
        End If
    End Sub

    Private Sub TxtQty1000_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQty1000.Leave
        BackColorSk(sender, 0)
        ' A positive quantity is multiplied by the per-note value in Txt1000. A quantity of 3 with
        ' 1000 shown there gives 3000.00.
        If Val(TxtQty1000.Text) > 0 Then
            TxtTot1000.Text = Format(Val(TxtQty1000.Text) * Val(Txt1000.Text), "0.00")
        Else
            ' Zero, negative or non-numeric quantities clear both the quantity and its total, so
            ' no stale amount remains.
            TxtQty1000.Text = ""
            TxtTot1000.Text = ""
        End If
        ' Tot runs on every leave, after either branch, so it always sees the updated note total.
        Tot()
    End Sub


End Class
