' Drives the item grid MsfSA, the staff-name box and the save button of the receipt form. The
' Enter key moves the cursor through a fixed column path: 1 to 8 step right, 8 jumps to 21, then
' 21, 22, 23, 24, 25, 26, 30 and 31, and 31 opens a new row. Derived cells are recomputed as the
' cursor passes. The edit-mode handler sends Enter to the same routine. The staff short name is
' resolved to SalManCod when Enter is pressed and again on save. Save then needs grid rows and a
' nonzero weight, and for new receipts it stops if any row's order line already has a received
' date.
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.Enter Then
                ' A grid holding only row 0 has no item rows, so Enter adds the first one and puts
                ' the cursor in column 1.
                If .Rows.Count = 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    MsfSA.Focus()
                ' Column 9 ends a row: the cursor moves down, and a row is added first if this is
                ' the last one.
                ElseIf .Col = 9 Then
                    If .Row = .Rows.Count - 1 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Rows.Count - 1
                    Else
                        .Row = .Row + 1
                    End If
                    .Col = 1
                    MsfSA.Focus()
                ElseIf .Col = 21 Then
                    ' Columns 21 and 22 are shown to three decimals and column 23 gets their sum,
                    ' e.g. 10.5 and 0.25 become 10.500, 0.250 and 10.750. Column 22 repeats the
                    ' same calculation.
                    .Item(.Row, 21) = Format((Val(.Item(.Row, 21) & "")), "0.000")
                    .Item(.Row, 22) = Format((Val(.Item(.Row, 22) & "")), "0.000")

                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")

                    .Col = 22
                    MsfSA.Focus()
                ElseIf .Col = 22 Then
                    .Item(.Row, 21) = Format((Val(.Item(.Row, 21) & "")), "0.000")
                    .Item(.Row, 22) = Format((Val(.Item(.Row, 22) & "")), "0.000")

                    .Item(.Row, 23) = Format((Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")

                    .Col = 23
                    MsfSA.Focus()
                ElseIf .Col = 23 Or .Col = 25 Then
                    .Col = .Col + 1
                    MsfSA.Focus()
                ElseIf .Col = 24 Then
                    ' Column 27 is column 26 times column 23 plus column 24, rounded to a whole
                    ' number, e.g. 40 × 10.750 + 100 = 530. Columns 26, 30 and 31 recompute it
                    ' too, so a change to any of these inputs refreshes it.
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    .Col = 25
                    MsfSA.Focus()
                ElseIf .Col = 31 Then
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    ' Unlike column 9, this always adds a row at the end of the grid rather than
                    ' moving to the next existing row.
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    MsfSA.Focus()
                ElseIf .Col = 30 Then
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    ' An empty or zero percentage becomes 100, so column 31 then equals the column
                    ' 21 + 22 total. For example, 10.750 at 92 gives 9.890.
                    If Val(.Item(.Row, 30) & "") = 0 Then .Item(.Row, 30) = 100
                    .Item(.Row, 31) = Format(Val(Val(Val(Format(Val(Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & "")), "0.000")) * Val(.Item(.Row, 30) & "")) / 100), "0.000")
                    .Col = 31
                ElseIf .Col = 26 Then
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    .Col = 30
                    MsfSA.Focus()

                ElseIf .Col = 5 Then
                    ' Column 6 is column 4 minus column 5, e.g. 12.000 − 1.250 = 10.750.
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                    .Col = 6
                    MsfSA.Focus()
                ElseIf .Col = 6 Then
                    ' Column 22 is overwritten with how far the column 6 value differs from column
                    ' 4 − column 5. If column 6 was left as computed, it becomes 0.000.
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 6) & "") - Val((Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""))), "0.000")
                    .Col = 7
                    MsfSA.Focus()

                ElseIf .Col = 8 Then
                    .Col = 21
                    MsfSA.Focus()
                ElseIf Not (.Col = .Cols.Count - 1) Then
                    e.Handled = True
                    .Row = .Row
                    .Col = .Col + 1
                    MsfSA.Focus()
                End If
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ' For any other key while in column 80, focus moves to CboSASubName and its click
            ' handler runs with SKClick.
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Both branches pass E1 rather than e, so the branch MsfSA_KeyDown takes depends on E1's key
    ''' code. The branches differ only in whether Handled is set.
    ''' </summary>
    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Enter And Not (.Col = .Cols.Count - 1) Then
                e.Handled = True
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With Me.MsfSA
            If .Col = 82 Then

            End If
        End With

    End Sub

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        ' A double-click anywhere on the grid calls FillProduct with an empty string.
        FillProduct("")
    End Sub

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        ' BackColorSk gets 1 when the box gains focus and 0 when it loses it (see Leave).
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        Dim RdrStaff As SqlClient.SqlDataReader
        Dim PnlFind As Panel
        If e.KeyCode = Keys.Enter Then
            ' SalManCod is cleared first, so any failed lookup below leaves it at 0.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
            ' Matches the short name and excludes operators flagged in de or Retd. Quotes are
            ' doubled so a name with an apostrophe still forms a valid SQL literal. Only the first
            ' matching row is read.
            RdrStaff = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If RdrStaff.Read = True Then SalManCod = Val(RdrStaff!Oper_Code & "") Else MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
            ' A matched operator whose code is zero or not numeric is also rejected.
            If Val(SalManCod) <= 0 Then MsgBox("Invalid Staff Name") : Exit Sub
            MsfSA.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 opens the find panel at a fixed position and fills CboFind with the full and
            ' short names of active operators, ordered by name.
            PnlFind = PanelFind
            PnlFind.Width = 380
            PnlFind.Height = 200
            PnlFind.Top = 96
            PnlFind.Left = 332
            PnlFind.Visible = True
            PnlFind.Refresh()
            CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
            CboFind.Focus()
            ' Only the local reference is cleared, so the panel stays visible.
            PnlFind = Nothing
        End If
    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

    Private Sub MsfSA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The staff lookup is repeated here so the save uses a code that matches the current text,
        ' even if Enter was never pressed in the box.
        SalManCod = 0
        Dim RdrStaff As SqlClient.SqlDataReader
        Dim K As Integer
        If Trim(TxtStaffName.Text) = "" Then
            MsgBox("Invalid Staff Name")
            TxtStaffName.Focus()
            Exit Sub
        End If

        RdrStaff = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
        If RdrStaff.Read = True Then SalManCod = Val(RdrStaff!Oper_Code & "") Else MsgBox("Invalid Staff Name Kindly Check") : Exit Sub

        If Val(SalManCod) <= 0 Then MsgBox("Invalid Staff Name") : Exit Sub
        ' Calc runs before the row count and weight checks.
        Calc()
        If MsfSA.Rows.Count > 1 Then
            If Val(TxtWeight.Text) <> 0 Then
                With MsfSA
                    If RadioNew.Checked = True Then
                        ' For new receipts, every item row is checked by order number (column 14)
                        ' and stone line (column 15). The first line that already has a received
                        ' date shows that date and cancels the whole save.
                        For K = 1 To .Rows.Count - 1
                            RdrStaff = SKDATA("Select * from JewelOrder where isnull(de,'')<>'Y' and Orderno='" & Replace(Trim(.Item(K, 14) & ""), "'", "''") & "' and Stoneline=" & Val(.Item(K, 15) & "") & " and isnull(SRDate,'')<>''", TranCon)
                            If RdrStaff.Read = True Then
                                MsgBox("This Item Already Received On " & Format(RdrStaff!SRDate, "dd/MMM/yyyy"))
                                Exit Sub
                            End If

                        Next
                    End If
                End With
                ' save runs only after staff, rows, weight and, for new receipts, the
                ' already-received check have all passed.
                save()
            Else
                MsgBox("Invalid Details")

            End If
        Else
            MsgBox("Invalid Details")
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub
End Class
