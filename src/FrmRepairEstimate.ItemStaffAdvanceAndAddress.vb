' Keyboard handling for the repair estimate form, which has four parts. The sub-name box drives
' the product pick list (MsfSaProduct). The item grid MsfSA moves the cursor with Enter and works
' out weights and amounts from its columns. The staff name is checked against Operator and stored
' in SalManCod. Typing a customer name searches Customer into cusflx. The handlers share state
' through MsfSaProduct's visibility, cusflx, addressShow and SalManCod. Focus follows a fixed
' chain: staff name, then advance, then Save; branch, then cash counter, then customer id.
Imports System.Data.SqlClient
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter forwards the key to the product list's own KeyDown, and Down moves focus into the
    ''' list, but only while the list is showing; with the list hidden neither key does anything
    ''' here.
    ''' </summary>
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible Then
                MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible Then
                MsfSaProduct.Focus()
            End If
        End If

    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' Only a keystroke made while the product list is hidden calls FillProduct(""); later
        ' keystrokes leave the list alone and TextChanged does the matching.
        If MsfSaProduct.Visible = False Then FillProduct("")
    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        Dim PRow As Integer = 0

        ' An empty box or a hidden list gives nothing to match, so the cursor stays where it is.
        If Trim(CboSASubName.Text) = "" Or MsfSaProduct.Visible = False Then Exit Sub
        With MsfSaProduct
            PRow = 0
            ' Row 0 is skipped. The typed text is compared, case-insensitively, with the
            ' same-length prefix of each row's trimmed column 1, and the first hit becomes the
            ' current row. Typing "ri" selects "RING 22K" because Mid("RING 22K",1,2) = "RI"; with
            ' no hit the current row is unchanged.
            For PRow = 1 To .Rows.Count - 1
                On Error Resume Next
                If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(PRow, 1) & ""), 1, Len(CboSASubName.Text))) Then
                    .Row = PRow
                    .Col = 1
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Sub MsfSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click
    End Sub

    ''' <summary>
    ''' Enter walks a row's columns in a fixed order: 1 to 5 by the general step, then 6, 7, 8, then
    ''' 21 to 28, then column 1 of the next row. A new row is appended when the cursor is on the
    ''' last one. Escape leaves for the advance box, and Delete or Alt+D removes the row.
    ''' </summary>
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.Enter Then
                ' A grid holding only row 0 gets its first data row here, so Enter on an empty
                ' grid starts entry at column 1.
                If .Rows.Count = 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    .Focus()
                ' Column 9 also ends the row, just as column 28 does, appending a row when needed.
                ElseIf .Col = 9 Then
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    Else
                        .Row = .Row + 1
                    End If
                    .Col = 1
                    .Focus()
                ElseIf .Col = 21 Then
                    ' Columns 21 and 22 are rewritten to three decimals and column 23 becomes
                    ' their sum. For example, 2.5 and 0.125 give 2.625; the same work is repeated
                    ' on column 22, so leaving either one keeps 23 current.
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")
                    .Col = 22
                    .Focus()

                ElseIf .Col = 22 Then
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")
                    .Col = 23
                    .Focus()
                ElseIf .Col = 23 Or .Col = 24 Then
                    .Col = .Col + 1
                    .Focus()
                ElseIf .Col = 25 Then
                    ' Column 27 is column 26 times column 23 plus column 25, formatted to a whole
                    ' number. For example, 23 = 2.625, 26 = 80 and 25 = 50 give 210 + 50 = 260.
                    ' The same formula runs again on column 26, so editing either input refreshes
                    ' the total.
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 25) & ""), "0")
                    .Col = 26
                    .Focus()
                ElseIf .Col = 26 Then
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 25) & ""), "0")
                    .Col = 27
                    .Focus()
                ElseIf .Col = 27 Then
                    .Col = 28
                    .Focus()
                ElseIf .Col = 28 Then
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                        .Col = 1
                        .Focus()
                    Else
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    End If
                ElseIf .Col = 5 Then
                    .Col = 6
                    .Focus()
                ElseIf .Col = 6 Then
                    ' Column 22 becomes column 6 minus (column 4 minus column 5), to three
                    ' decimals. For example, 4 = 10.000, 5 = 0.500 and 6 = 9.800 give 9.8 - 9.5 =
                    ' 0.300; that value then feeds the column 23 sum when Enter passes 21 and 22.
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 6) & "") - Val(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & "")), "0.000")

                    .Col = 7
                    .Focus()
                ElseIf .Col = 8 Then
                    .Col = 21
                    .Focus()
                ' Any other column except the last steps one to the right; the last column, having
                ' no rule of its own, keeps the cursor where it is.
                ElseIf .Col <> .Cols.Count - 1 Then
                    e.Handled = True
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                TxtAdvance.Focus()

            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                ' The current row is removed before SnoFill is run on the grid.
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ' Any other key on column 80 sends focus to the sub-name box and runs its Click
            ' handler.
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Enter in an open cell editor returns focus to the grid and replays the move through
    ''' MsfSA_KeyDown with E1 rather than this event's arguments. The column-order rules therefore
    ''' live in one place, and the key is marked handled except on the last column.
    ''' </summary>
    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With Me.MsfSA
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                Me.MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                Me.MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            If .Col = 82 Then
            End If
        End With
    End Sub

    ''' <summary>
    ''' A double-click on the item grid calls FillProduct("").
    ''' </summary>
    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct("")
    End Sub

    Private Sub RadioShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.CheckedChanged
    End Sub

    Private Sub TxtAdvance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtAdvance_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtAdvance.KeyDown
        ' Only Enter does anything here, moving on to Save. Every other key is marked handled.
        If e.KeyCode = Keys.Enter Then cmdSave.Focus() Else e.Handled = True
    End Sub

    Private Sub TxtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtAdvance.KeyPress
        e.Handled = True
    End Sub

    Private Sub TxtAdvance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtAdvance_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtAdvance.TextChanged

    End Sub

    ''' <summary>
    ''' Each change of the name text re-runs the search, and cusflx is made visible at a fixed place
    ''' and size even before there is enough text. With fewer than two non-space characters the
    ''' earlier rows stay in the list and addressShow stays False.
    ''' </summary>
    Private Sub TxtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtName.TextChanged
        Dim Sqlc As New SqlConnection
        Dim workstring As String = ""
        Dim FindText As String = ""
        Sqlc.ConnectionString = MainStr
        Sqlc.Open()
        addressShow = False
        With cusflx
            .Visible = True
            .Left = 5
            .Top = 45
            .Width = 1225
            .Height = 525
            If Len(Trim(TxtName.Text)) > 1 Then
                ' ADDRESS mode matches the text anywhere in the address fields ("%ram%"). The
                ' other mode matches the start of name, cell, phone or code ("ram%"), so "ram"
                ' finds "Ramesh" but not "Sriram". Both modes leave out VENDOR rows and rows
                ' marked de 'Y', and the typed text goes in as the @Find parameter.
                If CboAddressSearch.Text = "ADDRESS" Then
                    workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and isnull(de,'')<>'Y' and (add1 like @Find or add2 like @Find  or add3 like @Find  or area like @Find  or city like @Find ) order by cusname"
                    FindText = "%" & Trim(TxtName.Text) & "%"
                Else
                    workstring = "select distinct rno,cusname,cuscode,isnull(Cell,'') Cell, isnull(Phone,'') Phone,isnull(doorno,'')+ ' ' + isnull(add1,'')+ ' ' + isnull(area,'')+ ' ' + isnull(city,'') Address from Customer where isnull(Category,'')<>'VENDOR' and  isnull(de,'')<>'Y' and (cusname like @Find or Cell like @Find or phone like @Find or cuscode like @Find) order by cusname"
                    FindText = Trim(TxtName.Text) & "%"
                End If
                Dim Sqlcmd As New SqlDataAdapter(workstring, Sqlc)
                Sqlcmd.SelectCommand.Parameters.AddWithValue("@Find", FindText)
                Dim MyDs As New DataSet

                ' The table name carries Node_ID. DataSource is set to Nothing before the new
                ' table is bound.
                Sqlcmd.Fill(MyDs, "SKCUSREPO" & Node_ID)
                .DataSource = Nothing
                .DataSource = MyDs.Tables("SKCUSREPO" & Node_ID)
                .Refresh()

                ' Column 0 (rno) is hidden; the widths follow the query's column order: cusname,
                ' cuscode, Cell, Phone, Address.
                .Cols(0).Visible = False
                .Cols(1).Width = 250
                .Cols(2).Width = 130
                .Cols(3).Width = 120
                .Cols(4).Width = 120
                .Cols(5).Width = 500
                addressShow = True
            End If
        End With
        Sqlc.Close()

    End Sub

    Private Sub TxtNames_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNames.DoubleClick
        FillAddress()
    End Sub

    ''' <summary>
    ''' Shows the customer frame at a fixed size and puts the cursor in the name box, whose typing
    ''' starts the search above.
    ''' </summary>
    Private Sub FillAddress()
        With Me.FrameCustomer
            .Visible = True
            .Width = 549
            .Height = 250
            .Refresh()
            TxtName.Focus()
        End With
    End Sub

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Dim Myrs As SqlDataReader
                ' SalManCod is cleared on each Enter, so a staff code from an earlier entry cannot
                ' carry over.
                SalManCod = 0
                If Trim(TxtStaffName.Text) = "" Then
                    ' A blank staff name is accepted only when conset.compcode, trimmed and
                    ' upper-cased, is in this fixed list of codes; any other code shows the
                    ' message and stops.
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR86" Then
                    Else
                        MsgBox("Invalid Staff Name")
                        Exit Sub
                    End If
                Else
                    ' A name is looked up by its short name in Operator, leaving out deleted and
                    ' retired staff. The first row's Oper_Code becomes SalManCod, and no row means
                    ' an error message and no move.
                    Myrs = conset.SKReader("Select * from Operator where Oper_ShName=@ShName and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", conset.MainCon, "@ShName", Trim(TxtStaffName.Text))
                    If Myrs.Read = True Then
                        SalManCod = Val(Myrs.Item("Oper_Code") & "")
                    Else
                        MsgBox("Invalid Staff Name Kindly Check")
                        Exit Sub
                    End If
                End If
                ' A code of zero or less is let through only for the same list of company codes.
                ' For any other company the message shows and focus stays here; otherwise focus
                ' moves to the advance box.
                If Val(SalManCod) <= 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "MMMMM" Then
                    ElseIf UCase(Trim(conset.compcode)) = "IIIII" Then
                    ElseIf UCase(Trim(conset.compcode)) = "RRRRR" Then
                    ElseIf UCase(Trim(conset.compcode)) = "JJJJJ" Then
                    ElseIf UCase(Trim(conset.compcode)) = "NNNNN" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRQ0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRE0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "DDDDD" Then
                    ElseIf UCase(Trim(conset.compcode)) = "KKKKK" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRV0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRR11" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRAQ" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRAR" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRD0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRB4" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRB5" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRR0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA4" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRE8" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRH0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRI0" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRC8" Then
                    ElseIf UCase(Trim(conset.compcode)) = "AEJ12" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRRA7" Then
                    ElseIf UCase(Trim(conset.compcode)) = "SRR86" Then
                    Else
                        MsgBox("Invalid Staff Name") : Exit Sub
                    End If
                End If
                TxtAdvance.Focus()
        End Select
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Reset does whatever a click on RadioShow does.
    ''' </summary>
    Private Sub cmdReSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReSet.Click
        RadioShow_Click(RadioShow, e)
    End Sub

    ''' <summary>The fields take the focus colour while they have the focus.</summary>
    Private Sub Field_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Enter, TxtCo.Enter, TxtDoorNo.Enter, TxtAddress1.Enter, TxtAddress2.Enter, TxtAddress3.Enter, CboArea.Enter, CboCity.Enter, TxtPincode.Enter, TxtPhone.Enter, TxtCellNo.Enter, CboBranch.Enter, CboBranch.GotFocus
        BackColorSk(sender, 1)
    End Sub

    Private Sub Field_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtName.Leave, TxtCo.Leave, TxtDoorNo.Leave, TxtAddress1.Leave, TxtAddress2.Leave, TxtAddress3.Leave, CboArea.Leave, CboCity.Leave, TxtPincode.Leave, TxtPhone.Leave, TxtCellNo.Leave, CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>Enter moves through the customer's address to the PAN number, whose Enter opens the pick list.</summary>
    Private Sub Address_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCo.KeyDown, TxtDoorNo.KeyDown, TxtAddress1.KeyDown, TxtAddress2.KeyDown, TxtAddress3.KeyDown, CboArea.KeyDown, CboCity.KeyDown, TxtPincode.KeyDown, TxtPhone.KeyDown, TxtCellNo.KeyDown
        ' Only Enter moves. Focus goes to the control after the sender in Order, so Cell No leads
        ' on to the PAN number. TxtName heads the array without being a sender here, because its
        ' own KeyDown below handles Enter.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim Order() As Control = {TxtName, TxtCo, TxtDoorNo, TxtAddress1, TxtAddress2, TxtAddress3, CboArea, CboCity, TxtPincode, TxtPhone, TxtCellNo, TxtPanNo}
        Order(Array.IndexOf(Order, sender) + 1).Focus()
    End Sub

    Private Sub TxtName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtName.KeyDown
        ' Down enters the customer list only while it is showing; Enter closes the list and moves
        ' on to the care-of field.
        If e.KeyCode = Keys.Down And cusflx.Visible Then
            cusflx.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            cusflx.Visible = False
            TxtCo.Focus()
        End If
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty branch keeps the cursor in the branch box, so the cash counter is reached
            ' only after a branch is chosen.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' In the same way, a cash counter is required before the cursor reaches the customer
            ' id.
            If Trim(CboCashCounter.Text) <> "" Then TxtCusID.Focus() Else MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
        End If
    End Sub

End Class
