' Handles the keyboard and focus events for the order-estimate form's staff name, payment lists,
' order lookup and advance/balance boxes. Pressing Enter on the staff name looks the name up in
' the Operator table and stores the code in SalManCod. A fixed list of company codes may leave the
' name blank. The credit-card and chit lists renumber their rows and call Coll after a deletion.
' Choosing a row in the MsfOrder grid, or pressing Enter on the order number, fills the customer,
' order and sale grids. The advance and balance boxes swallow key presses.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim DRStaff As SqlDataReader
            ' Reset before validating so a code from an earlier entry cannot survive a blank or
            ' failed lookup. A blank name accepted below leaves it at 0.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                ' The Then branch is empty on purpose. Companies in this list may leave the staff
                ' name blank; any other company gets the message and stops here.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            Else
                ' Single quotes in the name are doubled so the name stays inside the SQL string
                ' literal. Rows flagged 'Y' in de or Retd are skipped, and isnull counts a null
                ' flag as not flagged.
                DRStaff = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
                If DRStaff.Read = True Then
                    ' Appending "" turns a null Oper_Code into an empty string, which Val reads as
                    ' 0.
                    SalManCod = Val(DRStaff("Oper_Code") & "")
                Else
                    MsgBox("Invalid Staff Name Kindly Check")
                    Exit Sub
                End If
            End If
            ' This is the same company list as above. For the other companies a found name still
            ' fails if its code is not positive. For example, a null or non-numeric Oper_Code
            ' gives SalManCod 0 and is rejected here.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                If Val(SalManCod) <= 0 Then
                    MsgBox("Invalid Staff Name")
                    Exit Sub
                End If
            End If

            ' Focus reaches the cash box only after every check above has passed.
            TxtCash.Focus()

        End If
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        ' Called with 0 when the box loses focus, the counterpart to whatever colouring is applied
        ' on entry.
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        With LstCreditCard
            If e.KeyCode = Keys.Escape Then
                CboCreditCard.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' The first-column text is rewritten as 1..n so the serials stay contiguous. For
                ' example, removing item 2 of 3 relabels the remaining two as 1 and 2.
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = CStr(I)
                Next
                ' Coll runs after each removal so anything it derives from the list is recomputed.
                Coll()
            End If
        End With
    End Sub
    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        With LstChit
            ' Escape returns to the slip number box; Delete removes a chit the same way as the
            ' credit-card list.
            If e.KeyCode = Keys.Escape Then
                TxtSlipNo.Focus()
            ElseIf e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                For I As Integer = 1 To .Items.Count
                    .Items(I - 1).Text = CStr(I)
                Next
                Coll()
            End If
        End With
    End Sub

    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        ' Moving into column 80 of the sale grid hands input to the sub-name combo instead of the
        ' cell.
        If MsfSA.Col = 80 Then
            CboSASubName.Focus()
        End If
    End Sub

    Private Sub TxtCell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged

    End Sub


    Private Sub MsfOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The new-entry handler runs first, so the values below are set after it. The customer
            ' code from column 28 is then pushed through TxtCusCode_KeyDown with E1.
            RadioNew_Click(RadioNew, SKClick)
            ' Val then CStr normalises the cell, so an empty cell becomes "0".
            TxtCusCode.Text = CStr(Val(MsfOrder(MsfOrder.Row, 28) & ""))
            TxtCusCode_KeyDown(TxtCusCode, E1)
            ' Order type comes from column 31 and the rate from column 32; an empty rate cell
            ' gives 0.
            OrderType = Trim(MsfOrder(MsfOrder.Row, 31) & "")
            OrderRate = Val(Trim(MsfOrder(MsfOrder.Row, 32) & ""))


            ' The order number in column 3 fills both the order box and the order report box.
            TxtOrderNo.Text = Trim(MsfOrder(MsfOrder.Row, 3) & "")
            TxtOrdRepNo.Text = Trim(MsfOrder(MsfOrder.Row, 3) & "")
            ' A count of 1 or less means the sale grid has no data row. One row is added and
            ' column 78 is selected before the grid takes focus.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
                MsfSA.Row = MsfSA.Rows.Count - 1
                MsfSA.Col = 78
                MsfSA.Focus()
            End If
            ' The lookup grid hides once a row is taken. Escape also hides it and returns to the
            ' order number box.
            MsfOrder.Visible = False
        ElseIf e.KeyCode = Keys.Escape Then
            MsfOrder.Visible = False
            TxtOrderNo.Focus()
        End If
    End Sub

    Private Sub TxtOrderNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.DoubleClick
        ' At least one data row is ensured, and the last row, column 1, is selected before
        ' FillOrder reads the typed order number.
        If MsfSA.Rows.Count <= 1 Then
            MsfSA.Rows.Count = MsfSA.Rows.Count + 1
        End If
        MsfSA.Row = MsfSA.Rows.Count - 1
        MsfSA.Col = 1
        FillOrder(TxtOrderNo.Text)
        ' Row 1 is chosen only when the product grid has a data row; focus goes to column 2 either
        ' way.
        If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
        MsfSaProduct.Col = 2
        MsfSaProduct.Focus()

    End Sub

    Private Sub TxtOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOrderNo.KeyDown
        ' This is the same sequence as the double-click handler, triggered by Enter.
        If e.KeyCode = Keys.Enter Then
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 1
            FillOrder(TxtOrderNo.Text)
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()

        End If


    End Sub

    Private Sub TxtOrderNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtOrderNo.KeyPress

    End Sub

    Private Sub TxtOrderNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.TextChanged

    End Sub

    Private Sub MsfOrder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfOrder.Click

    End Sub

    Private Sub MsfEstFill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfEstFill.Click


    End Sub

    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        ' Marking every KeyDown as handled stops the box reacting to any key.
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        ' Handling KeyPress discards every typed character, so the advance amount cannot be typed
        ' in.
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged

    End Sub

    Private Sub TxtBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBalance.KeyPress
        ' The balance box discards typed characters in the same way.
        e.Handled = True
    End Sub

    Private Sub TxtBalance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBalance.TextChanged

    End Sub


End Class
