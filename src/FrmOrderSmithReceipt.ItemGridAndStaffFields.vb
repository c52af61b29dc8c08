' Handles keyboard entry and per-row weight and amount calculations in the receipt item grid
' MsfSA, and checks the staff short name typed into TxtStaffName against the Operator table.
' Pressing Enter inside the grid's cell editor is passed on to the grid's KeyDown handler. That
' handler picks a calculation and the next cell from the current column, and adds rows as entry
' reaches the end. Both the staff field's Enter key and the save button reset the shared SalManCod
' and look it up again before use. Saving runs Calc, needs at least one data row and a nonzero
' TxtWeight, and in new mode stops if any row's order line already has a receipt date.
Imports System.Data.SqlClient
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

#Region "Grid Struct"
    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            ' Both branches send the key on to MsfSA_KeyDown, so Enter while editing moves and
            ' calculates the same way as Enter on the grid itself.
            If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                Call MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                Call MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub
    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA
            If .Col = 82 Then
            End If
        End With
    End Sub
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If (e.KeyCode = Keys.Return) Then
                ' A count of 1 means only the header row exists, so Enter creates the first data
                ' row and starts it at column 1.
                If .Rows.Count = 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    .Focus()
                ' Column 9 ends a row's entry: the cursor moves to the next row, and a new row is
                ' added when the current row is the last one.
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
                    ' Columns 21 and 22 are reformatted to three decimals and column 23 becomes
                    ' their sum, e.g. 1.5 and 0.25 give 1.500, 0.250 and 1.750; appending "" keeps
                    ' Val from receiving Nothing.
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format(Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & ""), "0.000")
                    .Col = 22
                    .Focus()
                ElseIf .Col = 22 Then
                    .Item(.Row, 21) = Format(Val(.Item(.Row, 21) & ""), "0.000")
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 22) & ""), "0.000")
                    .Item(.Row, 23) = Format(Val(.Item(.Row, 21) & "") + Val(.Item(.Row, 22) & ""), "0.000")
                    .Col = 23
                    .Focus()
                ElseIf .Col = 23 Or .Col = 25 Then
                    .Col = .Col + 1
                    .Focus()
                ElseIf .Col = 24 Then
                    ' Column 27 is column 26 times column 23 plus column 24, rounded to a whole
                    ' number, e.g. 500 × 1.750 + 100 = 975.
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    .Col = 25
                    .Focus()
                ElseIf .Col = 26 Then
                    ' The column 27 total is worked out again here because column 26 may have
                    ' changed, and a new row is always appended even when the cursor is not on the
                    ' last row.
                    .Item(.Row, 27) = Format(Val(Val(.Item(.Row, 26) & "") * Val(.Item(.Row, 23) & "")) + Val(.Item(.Row, 24) & ""), "0")
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    .Col = 1
                    .Focus()
                ElseIf .Col = 5 Then   ''Receipt Weight Cal
                    ' Column 6 is column 4 minus column 5, e.g. 10.000 − 0.500 = 9.500.
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                    .Col = 6
                    .Focus()
                ElseIf .Col = 6 Then     'LOSS Calc
                    ' Column 22 is column 6 minus (column 4 − column 5), so it stays 0 unless
                    ' column 6 is changed after the column 5 step; e.g. entering 9.400 there with
                    ' 10 and 0.5 gives -0.100.
                    .Item(.Row, 22) = Format(Val(.Item(.Row, 6) & "") - Val(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & "")), "0.000")
                    .Col = 7
                    .Focus()
                ElseIf .Col = 8 Then  'LOSS%
                    ' Enter on column 8 jumps straight to column 21, skipping columns 9 to 20.
                    .Col = 21
                    .Focus()
                ' Any other column moves one cell right; on the last column Enter does nothing
                ' here.
                ElseIf .Col <> .Cols.Count - 1 Then
                    e.Handled = True
                    .Row = .Row
                    .Col = .Col + 1
                    .Focus()
                End If
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                ' Delete or Alt+D removes the current row, after which SnoFill is run over the
                ' grid.
                .Rows.Remove(.Row)
                Call SnoFill(MsfSA)
            ' Any other key while on column 80 moves focus to CboSASubName and runs its click
            ' handler.
            ElseIf .Col = 80 Then
                Me.CboSASubName.Focus()
                Call CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub
#End Region
    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Return Then
            ' SalManCod is cleared first, so any failed lookup leaves it at 0; the query skips
            ' operators whose de or Retd flag is 'Y' and doubles single quotes in the typed name.
            SalManCod = 0
            Dim Rssm As SqlDataReader
            If Trim(TxtStaffName.Text) = "" Then MsgBox("Invalid Staff Name") : Exit Sub
            Rssm = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If Rssm.Read = True Then
                SalManCod = Val(Rssm.Item("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
            End If
            If Val(SalManCod) <= 0 Then MsgBox("Invalid Staff Name") : Exit Sub
            MsfSA.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 opens PanelFind at a fixed size and position and fills CboFind with active
            ' operators, with the full name aliased as Name and the short name as code.
            Dim PanFin As Panel = PanelFind
            With PanFin

                .Width = 380
                .Height = 200
                .Top = 96
                .Left = 332
                .Visible = True
                .Refresh()
                CboFind = conset.FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                CboFind.Focus()
            End With

        End If


    End Sub
    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub TxtStaffName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

    Private Sub MsfSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click


    End Sub
    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        Call FillProduct("")

    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SalManCod = 0
        Dim Rssm As SqlDataReader
        ' The staff lookup is repeated here, so a name edited after its last Enter is still
        ' checked before saving.
        If Trim(TxtStaffName.Text) = "" Then MsgBox("Invalid Staff Name") : TxtStaffName.Focus() : Exit Sub
        Rssm = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
        If Rssm.Read = True Then
            SalManCod = Val(Rssm.Item("Oper_Code") & "")
        Else
            MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
        End If
        If Val(SalManCod) <= 0 Then
            MsgBox("Invalid Staff Name")
        Else
            Call Calc()
            ' More than one row means at least one data row beyond the header.
            If MsfSA.Rows.Count > 1 Then
                If Val(TxtWeight.Text) <> 0 Then
                    With MsfSA
                        If RadioNew.Checked = True Then
                            ' In new mode each row's order number (column 14) and stone line
                            ' (column 15) are checked in JewelOrder; the first match with a
                            ' nonblank SRDate aborts the whole save and shows that date.
                            For i As Integer = 1 To .Rows.Count - 1
                                Rssm = SKDATA("Select * from JewelOrder where isnull(de,'')<>'Y' and Orderno='" & Replace(Trim(.Item(i, 14) & ""), "'", "''") & "' and Stoneline=" & Val(.Item(i, 15) & "") & " and isnull(SRDate,'')<>''", TranCon)
                                If Rssm.Read = True Then
                                    MsgBox("This Item Already Received On " & Format(Rssm.Item("SRDate"), "dd/MMM/yyyy")) : Exit Sub
                                End If
                            Next i
                        End If
                    End With
                    ' save is reached only after the staff, row count, weight and, in new mode,
                    ' receipt-date checks have all passed.
                    Call save()
                Else
                    MsgBox("Invalid Details")
                End If
            Else
                MsgBox("Invalid Details")
            End If
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged
    End Sub

End Class
