' Handles keyboard and focus events on the order-delivery form. These events pick the staff
' member, edit the credit-card and chit lists, and load a pending order from the MsfOrder grid.
' The staff lookup sets the shared SalManCod from the Operator table, and an empty name is allowed
' only for a fixed set of company codes in compcode. Picking an order row calls RadioNew_Click and
' TxtCusCode_KeyDown before the order fields are copied.
Imports System.Data.SqlClient
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' SalManCod is reset first so that an empty name leaves no code from an earlier
            ' lookup. For companies in the list below, this means staff code 0 is accepted.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                ' An empty name is tolerated only when the trimmed, upper-cased compcode matches
                ' one of these literals. Any other company gets a message and the handler stops
                ' without moving focus.
                If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
                Else
                    MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly) : Exit Sub
                End If
            Else
                Dim RsTmp As SqlDataReader
                ' Single quotes in the typed name are doubled so they stay inside the SQL literal.
                ' Rows with de or Retd set to 'Y' are excluded, and isnull makes NULL count as not
                ' set.
                RsTmp = SKDATA("Select * from Operator with (nolock) where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
                If RsTmp.Read Then
                    ' Only the first matching row is read. Val turns a blank or non-numeric
                    ' Oper_Code into 0.
                    SalManCod = Val(RsTmp.Item("Oper_Code") & "")
                    RsTmp.Close()
                Else
                    RsTmp.Close()
                    MsgBox("Invalid Staff Name Kindly Check", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            End If
            ' This is a second check for companies outside the list: they need a positive
            ' SalManCod. For example, an Operator row whose Oper_Code is 0 passes the lookup above
            ' but is rejected here.
            If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            Else
                If Val(SalManCod) <= 0 Then
                    MsgBox("Invalid Staff Name", MsgBoxStyle.OkOnly) : Exit Sub
                End If
            End If
            ' Focus moves on to TxtCash only after every check has passed.
            TxtCash.Focus()
        End If
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstCreditCard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstCreditCard.KeyDown
        Dim lst As ListView = LstCreditCard
        Dim I As Integer
        If e.KeyCode = Keys.Escape Then
            ' Escape returns focus to TxtCardDet for these six company codes and to CboCreditCard
            ' for all others.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                TxtCardDet.Focus()
            Else
                CboCreditCard.Focus()
            End If
        ElseIf e.KeyCode = Keys.Delete And lst.Items.Count > 0 And lst.SelectedItems.Count > 0 Then 'delete
            ' Only the first selected item is removed. The loop then renumbers the Text of every
            ' item from 1 to n, so deleting row 2 of 4 leaves 1, 2, 3. Items uses zero-based
            ' indexes, hence I - 1.
            lst.SelectedItems(0).Remove()
            For I = 1 To lst.Items.Count
                lst.Items(I - 1).Text = I
            Next
            ' Coll is called after renumbering, so it sees the final list.
            Coll()
        End If
        lst = Nothing
    End Sub

    Private Sub LstChit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstChit.KeyDown
        Dim lst As ListView = LstChit
        Dim I As Integer
        If e.KeyCode = Keys.Escape Then
            TxtSlipNo.Focus()
        ElseIf e.KeyCode = Keys.Delete And lst.Items.Count > 0 And lst.SelectedItems.Count > 0 Then 'delete
            ' This works the same way as the credit-card list: remove the first selected chit,
            ' renumber from 1, then call Coll.
            lst.SelectedItems(0).Remove()
            For I = 1 To lst.Items.Count
                lst.Items(I - 1).Text = I
            Next
            Coll()
        End If
        lst = Nothing
    End Sub

    Private Sub MsfSA_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        With MsfSA
            ' Entering column 80 of MsfSA hands focus to CboSASubName.
            If .Col = 80 Then
                CboSASubName.Focus() : Exit Sub
            End If
        End With
    End Sub

    Private Sub TxtCell_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtCell.TextChanged
    End Sub

    Private Sub MsfOrder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOrder.KeyDown
        If e.KeyCode = Keys.Return Then
            ' RadioNew_Click and the customer lookup run before any order field is assigned below.
            Call RadioNew_Click(RadioNew, SKClick)
            ' Column 28 of the chosen row holds the customer code; Val gives 0 when it is blank.
            TxtCusCode.Text = Val(MsfOrder(MsfOrder.Row, 28) & "")
            Call TxtCusCode_KeyDown(TxtCusCode, E1)
            ' Columns 31 and 32 are kept in the shared OrderType and OrderRate, with the rate as a
            ' number.
            OrderType = Trim(MsfOrder(MsfOrder.Row, 31) & "")
            OrderRate = Val(Trim(MsfOrder(MsfOrder.Row, 32) & ""))
            ' Column 3 is copied into both order-number boxes.
            TxtOrderNo.Text = Trim(MsfOrder(MsfOrder.Row, 3) & "")
            TxtOrdRepNo.Text = Trim(MsfOrder(MsfOrder.Row, 3) & "")
            With MsfSA
                ' If MsfSA has only its header row, one data row is added and the cursor is placed
                ' at column 78. A grid that already has rows is left as it is.
                If .Rows.Count <= 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1 : .Col = 78
                    .Focus()
                End If
            End With
            ' The picker grid is hidden once a row is taken. Escape hides it without loading
            ' anything and returns focus to TxtOrderNo.
            MsfOrder.Visible = False
        ElseIf e.KeyCode = Keys.Escape Then
            MsfOrder.Visible = False
            TxtOrderNo.Focus()
        End If
    End Sub

    Private Sub TxtOrderNo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOrderNo.DoubleClick
        With MsfSA
            ' This ensures at least one data row and positions on the last row at column 1 before
            ' FillOrder receives the raw TxtOrderNo text.
            If .Rows.Count <= 1 Then .Rows.Count = .Rows.Count + 1
            .Row = .Rows.Count - 1 : .Col = 1
            FillOrder(TxtOrderNo.Text)
            ' Row 1 of the product grid is selected only when it has a data row, but column 2 is
            ' set and the grid focused in every case.
            If MsfSaProduct.Rows.Count > 1 Then MsfSaProduct.Row = 1
            MsfSaProduct.Col = 2
            MsfSaProduct.Focus()
        End With
    End Sub
End Class
