' Runs the repair issue entry screen's item grid, staff check, save guard and mode switches. Keys
' in grid MsfSA move the cursor, add rows and fill in net weight, while both grid events route
' Return through one handler. Staff short names are checked against active Operator rows, which
' sets SalManCod, once when Enter is pressed and again on save. New mode rebuilds the grid, picks
' the cash counter and proposes the next issue number from BControl. Save runs Calc, then needs
' data rows, a nonzero weight and, in New mode, no already issued order line before save runs.
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branch order matters: the column 4 and 5 branches must come before the general Return
    ''' branch, or they would just step to the next column. Return with only the header row present
    ''' adds the first data row. Return on column 9 moves to column 1 of the next row, adding a row
    ''' when on the last one.
    ''' </summary>
    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            If e.KeyCode = Keys.Return And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                cmdSave.Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 9 Then
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                Else
                    .Row = .Row + 1
                End If
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 4 Then
                ' Weight and dust weight are reformatted to three decimals and net weight is set
                ' to their difference, e.g. 12.5 and 0.25 give 12.500, 0.250 and 12.250; blank
                ' cells count as 0 through Val.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format((Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & "")), "0.000")
                .Col = 5
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 5 Then
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format((Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & "")), "0.000")
                ' Leaving dust weight skips column 6 because net weight is computed above rather
                ' than typed.
                .Col = 7
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                .Rows.Remove(.Row)
                SnoFill(MsfSA)
            ElseIf .Col = 80 Then
                CboSASubName.Focus()
                CboSASubName_Click(CboSASubName, SKClick)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Return while a cell editor is open ends the edit by focusing the grid, then calls
    ''' MsfSA_KeyDown with E1 rather than e. The grid moves only as that handler decides.
    ''' </summary>
    Private Sub MsfSA_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfSA.KeyDownEdit

        With MsfSA
            If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                MsfSA.Focus()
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
    ''' A double-click anywhere on the grid calls FillProduct with an empty string.
    ''' </summary>
    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        Call FillProduct("")
    End Sub

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' SalManCod is cleared first, so any failed check below leaves it at 0.
    ''' </summary>
    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                MsgBox("Invalid Staff Name") : Exit Sub
            End If
            Dim SKDR As SqlClient.SqlDataReader
            ' Matches the short name against Operator rows whose de and Retd flags are not 'Y',
            ' with single quotes doubled in the typed text. Only the first matching row's
            ' Oper_Code is used.
            SKDR = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If SKDR.Read Then
                SalManCod = Val(SKDR("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
            End If
            ' A matched row whose Oper_Code is missing or not positive is still rejected.
            If Val(SalManCod) <= 0 Then
                MsgBox("Invalid Staff Name") : Exit Sub
            End If
            TxtRepairNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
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
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub TxtStaffName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.TextChanged

    End Sub

    Private Sub MsfSA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.Click

    End Sub

    ''' <summary>
    ''' Save repeats the staff lookup from TxtStaffName_KeyDown, but on conset.MainCon, so a name
    ''' typed without pressing Enter is still checked here.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            MsgBox("Invalid Staff Name")
            TxtStaffName.Focus() : Exit Sub
        End If
        Dim SKDR As SqlClient.SqlDataReader
        SKDR = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", conset.MainCon)
        If SKDR.Read Then
            SalManCod = Val(SKDR("Oper_Code") & "")
        Else
            MsgBox("Invalid Staff Name Kindly Check") : Exit Sub
        End If
        If Val(SalManCod) <= 0 Then
            MsgBox("Invalid Staff Name") : Exit Sub
        End If
        Call Calc()
        ' Row 0 is the header, so more than one row means at least one item line, and TxtWeight
        ' must be nonzero after Calc.
        If MsfSA.Rows.Count > 1 Then
            If Val(TxtWeight.Text) <> 0 Then
                With MsfSA

                    ' New entries only: each row's hidden OrderNo (column 14) and line number
                    ' (column 15) are checked against JewelOrder. The first line that already has
                    ' an SIDate stops the save and shows that date.
                    If RadioNew.Checked = True Then
                        For i As Integer = 1 To .Rows.Count - 1
                            SKDR = SKDATA("Select * from JewelOrder where isnull(de,'')<>'Y' and Orderno='" & Replace(Trim(.Item(i, 14) & ""), "'", "''") & "' and Stoneline=" & Val(.Item(i, 15) & "") & " and isnull(SIDate,'')<>''", conset.TranCon)
                            If SKDR.Read = True Then
                                MsgBox("This Item Already Issued On " & Format(SKDR("SIDate"), "dd/MMM/yyyy")) : Exit Sub
                            End If
                        Next
                    End If
                End With
                Call save()
            Else
                MsgBox("Invalid Details")
            End If
        Else
            MsgBox("Invalid Details")
        End If
    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub

    ''' <summary>
    ''' Switching to New sets EntMode to 1, clears the header fields and rebuilds the grid before an
    ''' issue number is proposed.
    ''' </summary>
    Private Sub RadioNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.Click
        EntMode = 1
        PanelFind.Visible = False
        TxtStaffName.Text = ""
        CmbParty.Text = ""
        TxtRepairNo.Text = ""
        IntLineSet = 0
        ' The due date defaults to the bill date.
        DtpDueDate.Value = Format(DtpBillDate.Value, "dd/MMM/yyyy")
        Dim SKDR As SqlClient.SqlDataReader
        With MsfSA
            .Clear()
            ' The 21-column layout fixes the indexes used elsewhere: 4, 5 and 6 are weights, 9 is
            ' the due date, and 14 and 15 are read by the save check. Columns 5, 6 and 10 to 20
            ' are hidden but still carry values per row.
            .Cols.Count = 21
            .Rows.Count = 1
            .Row = .Rows.Count - 1
            .Item(.Row, 0) = "Rno"
            .Cols(0).Width = 40
            .Item(.Row, 1) = "ProductName"
            .Cols(1).Width = 100
            ' Column 1 edits through the product combo and column 9 through the due date picker,
            ' so those cells take values from those controls.
            .Cols(1).Editor = CboSASubName
            .Item(.Row, 2) = "Description"
            .Cols(2).Width = 200
            .Item(.Row, 3) = "Pieces"
            .Cols(3).Width = 75
            .Item(.Row, 4) = "Weight"
            .Cols(4).Width = 100
            .Item(.Row, 5) = "DustWt"
            .Cols(5).Visible = False
            .Item(.Row, 6) = "Netweight"
            .Cols(6).Visible = False
            .Item(.Row, 7) = "Work"
            .Cols(7).Width = 250
            .Item(.Row, 8) = "RepairNo"
            .Cols(8).Width = 100
            .Item(.Row, 9) = "DueDate"
            .Cols(9).Width = 100
            .Cols(9).Editor = DtpDueDate
            .Item(.Row, 10) = "Procode"
            .Cols(10).Visible = False
            .Item(.Row, 11) = "Subcode"
            .Cols(11).Visible = False
            .Item(.Row, 12) = "Metal"
            .Cols(12).Visible = False
            .Item(.Row, 13) = "CategoryCode"
            .Cols(13).Visible = False
            .Item(.Row, 14) = "OrderNo"
            .Cols(14).Visible = False
            .Item(.Row, 15) = "IntLineSet"
            .Cols(15).Visible = False
            .Item(.Row, 16) = "RecIssNo"
            .Cols(16).Visible = False
            .Item(.Row, 17) = "RefNo"
            .Cols(17).Visible = False
            .Item(.Row, 18) = "YearControl"
            .Cols(18).Visible = False
            .Item(.Row, 19) = "Branch"
            .Cols(19).Visible = False
            .Item(.Row, 20) = "RDate"
            .Cols(20).Visible = False
            .Focus()
        End With
        ' An empty cash counter is filled in and confirmed automatically only when exactly one
        ' counter exists. With several counters the user must pick one. A counter already set is
        ' confirmed again.
        If Trim(CboCashCounter.Text) = "" Then
            If CboCashCounter.Items.Count = 1 Then
                CboCashCounter.Text = CboCashCounter.Items(0)
                Call CboCashCounter_KeyDown(CboCashCounter, E1)
            Else
                CboCashCounter.Focus()
            End If
        Else
            Call CboCashCounter_KeyDown(CboCashCounter, E1)
        End If
        ' The proposed issue number is the stored SRepIssNO plus one, e.g. 57 becomes 58. A
        ' missing row or a null value gives 1.
        TxtRecIssNo.Text = 0
        SKDR = SKDATA("Select * from BControl", conset.TranCon)
        If SKDR.Read Then
            If SKDR("SRepIssNO") IsNot DBNull.Value Then TxtRecIssNo.Text = Val(SKDR("SRepIssNO"))
        End If
        If Not SKDR.IsClosed Then SKDR.Close()
        TxtRecIssNo.Text = Val(TxtRecIssNo.Text) + 1
        Calc()
    End Sub

    Private Sub MsfSaProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfSaProduct.Click

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Calc runs on every cell move, so any value it derives follows edits as the cursor leaves a
    ''' cell.
    ''' </summary>
    Private Sub MsfSA_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfSA.RowColChange
        Call Calc()
    End Sub

    ''' <summary>
    ''' Modify and Show both load existing entries through FillView.
    ''' </summary>
    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        Call FillView()
    End Sub

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Call FillView()
    End Sub
End Class
