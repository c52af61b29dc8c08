' Drives the multi-item repair issue form's item grid, staff check, save checks and entry modes.
' Enter keys walk the grid's editable columns, add rows at the end and recompute net weight. The
' staff short name is looked up in Operator to set SalManCod, both on Enter and again on save.
' Save checks staff, rows and weight, and in new mode that no grid row's order line is still out,
' before calling save. New mode rebuilds a 21-column grid and proposes the next issue number from
' BControl; modify and show both load through FillView.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            ' Enter on a grid holding only the header row (Rows.Count = 1) adds the first data row
            ' and puts the cursor on column 1, ProductName.
            If e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then

            ElseIf e.KeyCode = Keys.Enter And .Col = 9 Then
                ' Enter on column 9, DueDate, wraps to column 1: it moves to the next row, or adds
                ' a row if the cursor is on the last one.
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                Else
                    .Row = .Row + 1
                End If
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 4 Then
                ' Weight and dust are set to three decimals and net (column 6) becomes weight
                ' minus dust; for example 12.5 and 0.25 give 12.250, 0.250 and 12.000.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                .Col = 5
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 5 Then
                ' The same net recalculation runs on leaving the dust column, then the cursor
                ' jumps to column 7, Work, past the hidden net column.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                .Col = 7
                .Focus()

            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                ' Marking the key handled stops the grid's own Enter move, so the cursor goes one
                ' column to the right.
                e.Handled = True

                .Row = .Row
                .Col = .Col + 1
                .Focus()

            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = 68 And e.Modifiers = Keys.Alt) Then
                ' Delete or Alt+D (key code 68) removes the current row, then SnoFill is called on
                ' the grid.
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit
        With MsfSA
            ' Enter inside an in-cell editor hands focus back to the grid and reuses the KeyDown
            ' handler, so the column stepping above applies while editing too.
            If e.KeyCode = Keys.Enter And MsfSA.Col = MsfSA.Cols.Count - 1 Then
                MsfSA.Focus()

                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Enter And MsfSA.Col <> MsfSA.Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        With MsfSA

            If MsfSA.Col = 82 Then


            End If
        End With
    End Sub


    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        ' A double-click on the grid calls FillProduct with an empty string.
        FillProduct("")

    End Sub

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        ' Entering the field calls BackColorSk with 1 and leaving it calls it with 0.
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        Dim dr As SqlClient.SqlDataReader
        If e.KeyCode = Keys.Enter Then
            ' SalManCod is reset first, so any failed check below leaves it at 0.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If

            ' Only operators whose de and Retd flags are not 'Y' match, and single quotes in the
            ' typed name are doubled so they stay inside the SQL literal.
            dr = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If dr.Read Then
                SalManCod = Val(dr.Item("Oper_Code") & "")

            Else
                MsgBox("Invalid Staff Name Kindly Check")
                Exit Sub
            End If
            ' A matching row whose Oper_Code is empty or not numeric gives 0 through Val and is
            ' rejected here.
            If Val(SalManCod) <= 0 Then
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If

            TxtRepairNo.Focus()

        ElseIf e.KeyCode = Keys.F1 Then

            ' F1 shows the find panel at a fixed size and position, with CboFind holding operator
            ' full names and short names in name order.
            With PanelFind
                .Width = 380
                .Height = 200
                .Top = 96
                .Left = 332
                .Visible = True
                .Refresh()
                CboFind = FillComboBox(CboFind, "Select OperName Name,Oper_ShName code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by OperName", MainCon, "")
                CboFind.Focus()
            End With
        End If

    End Sub

    Private Sub TxtStaffName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

    Private Sub MsfSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Dim dr As SqlClient.SqlDataReader
        Dim i As Integer
        ' Save repeats the staff lookup, because the name can be changed after Enter was pressed
        ' in the field.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            MsgBox("Invalid Staff Name")
            TxtStaffName.Focus()
            Exit Sub
        End If

        dr = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
        If dr.Read Then
            SalManCod = Val(dr.Item("Oper_Code") & "")

        Else
            MsgBox("Invalid Staff Name Kindly Check")
            Exit Sub
        End If
        If Val(SalManCod) <= 0 Then
            MsgBox("Invalid Staff Name")
            Exit Sub
        End If

        ' Calc runs before the checks below, so they see its results.
        Calc()
        ' A row count of 1 means only the header row is present.
        If MsfSA.Rows.Count <= 1 Then
            MsgBox("Invalid Details")
            Exit Sub
        End If
        If Val(TxtWeight.Text) = 0 Then
            MsgBox("Invalid Details")
            Exit Sub
        End If

        With MsfSA
            If RadioNew.Checked = True Then
                For i = 1 To .Rows.Count - 1
                    ' Each row's order number (column 14) and stone line (column 15) are checked
                    ' against JewelOrder rows whose SRDate is empty; any match shows its SIDate
                    ' and stops the save.
                    dr = SKDATA("Select * from JewelOrder where isnull(de,'')<>'Y' and Orderno='" & Replace(Trim(.Item(i, 14) & ""), "'", "''") & "' and Stoneline=" & Val(.Item(i, 15) & "") & " and isnull(SRDate,'')=''", TranCon)
                    If dr.Read Then
                        MsgBox("This Item Already Issued On " & Format(dr.Item("SIDate"), "dd/MMM/yyyy"))
                        Exit Sub
                    End If
                Next
            End If

        End With

        Call save()

    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    Private Sub RadioNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        Dim dr As SqlClient.SqlDataReader

        ' EntMode 1 marks new entry; the staff, party and repair fields and IntLineSet are cleared
        ' before the grid is rebuilt.
        EntMode = 1
        PanelFind.Visible = False
        TxtStaffName.Text = ""

        CmbParty.Text = ""

        TxtRepairNo.Text = ""
        IntLineSet = 0
        MsfSA.Clear()
        ' Row 0 holds the header captions. Only columns 1–4 and 7–9 are shown for entry; columns
        ' 5, 6 and 10–20 are hidden. Columns 14 and 15 carry the order key that cmdSave checks.
        MsfSA.Cols.Count = 21
        MsfSA.Rows.Count = 1
        With MsfSA
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno" : .Cols(0).Width = 40
            .Item(.Row, 1) = "ProductName" : .Cols(1).Width = 100
            ' Column 1 edits through CboSASubName and column 9 through DtpDueDate.
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Description" : .Cols(2).Width = 200
            .Item(.Row, 3) = "Pieces" : .Cols(3).Width = 75
            .Item(.Row, 4) = "Weight" : .Cols(4).Width = 100
            .Item(.Row, 5) = "DustWt" : .Cols(5).Visible = False
            .Item(.Row, 6) = "Netweight" : .Cols(6).Visible = False
            .Item(.Row, 7) = "Work" : .Cols(7).Width = 250
            .Item(.Row, 8) = "RepairNo" : .Cols(8).Width = 100
            .Item(.Row, 9) = "DueDate" : .Cols(9).Width = 100
            .Cols(9).Editor = DtpDueDate
            .Item(.Row, 10) = "Procode" : .Cols(10).Visible = False
            .Item(.Row, 11) = "Subcode" : .Cols(11).Visible = False
            .Item(.Row, 12) = "Metal" : .Cols(12).Visible = False
            .Item(.Row, 13) = "CategoryCode" : .Cols(13).Visible = False

            .Item(.Row, 14) = "OrderNo" : .Cols(14).Visible = False
            .Item(.Row, 15) = "IntLineSet" : .Cols(15).Visible = False
            .Item(.Row, 16) = "RecIssNo" : .Cols(16).Visible = False
            .Item(.Row, 17) = "RefNo" : .Cols(17).Visible = False
            .Item(.Row, 18) = "YearControl" : .Cols(18).Visible = False
            .Item(.Row, 19) = "Branch" : .Cols(19).Visible = False
            .Item(.Row, 20) = "RDate" : .Cols(20).Visible = False

            .Focus()
        End With
        ' With no cash counter chosen and only one in the list, that counter is picked and its
        ' KeyDown handler runs; with several, the user must choose.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            CboCashCounter_KeyDown(CboCashCounter, E1)
        End If

        ' The proposed issue number is BControl's SRepIssNO plus 1, or 1 when the value is null or
        ' there is no row; for example 57 gives 58.
        TxtRecIssNo.Text = 0
        dr = SKDATA("Select * from BControl", TranCon)
        If dr.Read Then
            If dr.Item("SRepIssNO") IsNot System.DBNull.Value Then
                TxtRecIssNo.Text = Val(dr.Item("SRepIssNO"))
            End If
        End If

        If dr.IsClosed = False Then dr.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1

        Calc()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        ' Calc runs on every cell move, so derived values follow each edit.
        Calc()
    End Sub
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' Modify and show both load their data through FillView.
        FillView()
    End Sub


    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

End Class
