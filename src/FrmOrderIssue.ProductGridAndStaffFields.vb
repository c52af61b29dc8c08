' Runs the order issue screen's product picker, grid keyboard navigation, staff validation and
' save checks. Double-clicking the order grid MsfSA in column 1 fills and shows the MsfSaProduct
' popup with pending JewelOrder rows, and the sub-name combo forwards Enter and Down to that
' popup. A staff short name is resolved to SalManCod through the Operator table, once on Enter and
' again on Save. Save runs only when that lookup succeeds and the grid has rows and a nonzero
' weight. For new entries, save() is called only after every row has passed the already-issued
' check.
Imports System.Data.SqlClient
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late-bound, so any control with a BackColor property works here. Pattern 1 gives
    ''' aqua, which is used on entering a field, 2 gives light orange, and any other value restores
    ''' white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is passed on with the same key arguments, so the popup handles it as if it had
            ' the focus. This happens only while the popup is showing.
            If MsfSaProduct.Visible = True Then MsfSaProduct_KeyDown(MsfSaProduct, e)
        ElseIf e.KeyCode = Keys.Down Then
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub

    Private Sub FillProduct()
        With MsfSaProduct
            ' Only column 1 opens the picker. The branch for column 88 does nothing.
            If MsfSA.Col = 1 Then
                Dim Row As Integer = 0
                Row = MsfSA.Row
                ' The header row is treated as row 1 so the popup still sits below a data row. For
                ' example, row 3 gives Top = 3*19+157 = 214.
                If Row = 0 Then Row = 1
                .Top = (Row * 19) + 157
                .Width = 1200
                .Height = 225
                .Left = 15
                ' Position and size are refreshed even when the popup is already open. Exiting
                ' here avoids rerunning the query and losing the current list.
                If .Visible = True Then Exit Sub
                .Visible = True
                Dim CN As New SqlConnection
                Dim Da As SqlDataAdapter
                Dim ds As DataSet
                CN.ConnectionString = TranStr
                CN.Open()
                Dim SSQL As String = ""
                ' Each TOP 1 subquery returns one product name, description and category per
                ' SubCode, so duplicate rows in the product tables cannot multiply the order
                ' lines.
                SSQL = "Select 0 SNo,'' Sele,convert(varchar,RDate,103) OrderDate,OrderNo,RecIssno BillNo,StoneLine,(select top 1 SubSHName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Product,(select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) Description,SubCode,Pieces,Weight,LessWeight DustWt,NetWeight," & _
                 "Remarks,convert(varchar,DueDate,103) DueDates,DueDate,(select top 1 Category from " & MAINDB & ".Dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) Category,Metal,Procode,RefNo,YearControl,Branch,RDate From JewelOrder D "
                ' Only orders numbered JO..., with no SIDate set and not flagged de='Y', are
                ' listed, which means pending orders that have not yet been issued.
                SSQL = SSQL & " where isnull(OrderNo,'') Like 'JO%' and  isnull(SIDate,'')='' and isnull(de,'')<>'Y' "
                ' For these four company codes the list is narrowed to the party's metal and to
                ' SubCodes that have an active SmithHMMCWastage row for that party.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                    ' The party code is the number after the first backtick in CmbParty. For
                    ' example, "ABC`125" gives InStr 4, so Mid starts at 5 and Val returns 125.
                    SSQL = SSQL & " and Metal=(select Top 1 Metals from AcHeadMaster where CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ") "
                    SSQL = SSQL & " and SubCode in(Select subcode from " & MAINDB & ".Dbo.SmithHMMCWastage where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) & ")"
                End If
                SSQL = SSQL & " order by RDate,RecIssNo"

                Da = New SqlDataAdapter(SSQL, CN)
                ds = New DataSet
                ' The table name carries Node_ID, so each node gets its own table name inside the
                ' DataSet.
                Da.Fill(ds, "SKSalProduct" & Node_ID)
                CN.Close()
                CN.Dispose()
                ' Clearing the source first makes the grid rebind and rebuild its columns before
                ' the widths below are set.
                .DataSource = Nothing
                .DataSource = ds.Tables("SKSalProduct" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 40
                .Cols(2).Width = 75
                .Cols(3).Visible = False
                .Cols(4).Width = 100
                .Cols(5).Visible = False
                .Cols(6).Width = 75
                .Cols(7).Width = 250
                .Cols(8).Visible = False
                .Cols(9).Width = 75
                .Cols(10).Width = 75
                .Cols(11).Width = 75
                .Cols(12).Width = 75
                .Cols(13).Width = 200
                .Cols(14).Width = 75
                .Refresh()
                Dim I As Integer = 0
                ' Every column from index 15 to the end is hidden, whatever the query returns past
                ' that point.
                For I = 15 To .Cols.Count - 1
                    .Cols(I).Visible = False
                Next
                ' Column 0 of each data row gets its running row number, starting at 1.
                For I = 1 To .Rows.Count - 1
                    .Item(I, 0) = I
                Next
                CboSASubName.Focus()
            ElseIf MsfSA.Col = 88 Then
            End If
        End With
    End Sub

    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress

    End Sub

    Private Sub CboSASubName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
    End Sub

    Private Sub MsfSA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSA.KeyDown
        With MsfSA
            ' With only the header row present, Enter adds the first data row and puts the cursor
            ' in column 1.
            If e.KeyCode = Keys.Enter And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                cmdSave.Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 9 Then
                If .Row = .Rows.Count - 1 Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                Else
                    .Row = .Row + 1
                End If
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 4 Then
                ' Columns 4 and 5 are normalised to three decimals and column 6 gets their
                ' difference. For example, 10.5 and 0.25 give 10.250, 0.250 and 10.250.
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                .Col = 5
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col = 5 Then
                .Item(.Row, 4) = Format(Val(.Item(.Row, 4) & ""), "0.000")
                .Item(.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                .Item(.Row, 6) = Format(Val(.Item(.Row, 4) & "") - Val(.Item(.Row, 5) & ""), "0.000")
                ' From column 5 the cursor skips the computed column 6 and goes to column 7.
                .Col = 7
                .Focus()
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                ' Delete or Alt+D removes the current row, and then SnoFill is called on the grid.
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
            ' Both branches refocus the grid, which ends the edit, and then run the grid's KeyDown
            ' handler. They pass E1, not this event's arguments, so navigation follows E1's key.
            If e.KeyCode = Keys.Enter And .Col = .Cols.Count - 1 Then
                MsfSA.Focus()
                MsfSA_KeyDown(MsfSA, E1)
            ElseIf e.KeyCode = Keys.Enter And .Col <> .Cols.Count - 1 Then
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

    Private Sub MsfSA_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        ' FillProduct acts only when the current column is 1, so double-clicks elsewhere do
        ' nothing.
        FillProduct()
    End Sub

    Private Sub TxtStaffName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtStaffName.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtStaffName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtStaffName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Resetting SalManCod first leaves it at 0 after any failed lookup.
            SalManCod = 0
            If Trim(TxtStaffName.Text) = "" Then
                MsgBox("Invalid Staff Name")
                Exit Sub
            End If
            Dim ds As SqlClient.SqlDataReader

            ' Single quotes in the name are doubled before it is placed in the SQL. Deleted
            ' (de='Y') and retired (Retd='Y') operators are excluded, and only the first row read
            ' is used.
            ds = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
            If ds.Read Then
                SalManCod = Val(ds("Oper_Code") & "")
            Else
                MsgBox("Invalid Staff Name Kindly Check", MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            ' An Oper_Code that is blank, non-numeric or zero gives 0 here and is rejected even
            ' though a row was found.
            If Val(SalManCod) <= 0 Then
                MsgBox("Invalid Staff Name")
                Exit Sub
            Else
                MsfSA.Focus()
            End If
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
        ' The staff lookup is repeated because Save can be clicked without pressing Enter in the
        ' staff field.
        SalManCod = 0
        If Trim(TxtStaffName.Text) = "" Then
            MsgBox("Invalid Staff Name")
            TxtStaffName.Focus()
            Exit Sub
        End If

        Dim ds As SqlClient.SqlDataReader
        ds = SKDATA("Select * from Operator where Oper_ShName='" & Replace(Trim(TxtStaffName.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' ", MainCon)
        If ds.Read Then
            SalManCod = Val(ds("Oper_Code") & "")
        Else
            MsgBox("Invalid Staff Name Kindly Check", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        If Val(SalManCod) <= 0 Then
            MsgBox("Invalid Staff Name")
            Exit Sub
        End If
        ' Calc runs before the weight test, so TxtWeight is checked as it stands after Calc.
        Calc()

        If MsfSA.Rows.Count > 1 AndAlso Val(TxtWeight.Text) <> 0 Then
            With MsfSA
                ' For new entries, each row's order number (column 14) and stone line (column 15)
                ' are checked against JewelOrder. The first row that already has an SIDate stops
                ' the whole save and shows its issue date.
                If RadioNew.Checked = True Then
                    For I As Integer = 1 To .Rows.Count - 1
                        ds = SKDATA("Select * from JewelOrder where isnull(de,'')<>'Y' and Orderno='" & Replace(Trim(.Item(I, 14) & ""), "'", "''") & "' and Stoneline=" & Val(.Item(I, 15) & "") & " and isnull(SIDate,'')<>''", TranCon)
                        If ds.Read Then
                            MsgBox("This Item Already Issued On " & Format(ds.Item("SIDate"), "dd/MMM/yyyy"))
                            Exit Sub
                        End If
                    Next
                End If
            End With
            save()
        Else
            MsgBox("Invalid Details")
            Exit Sub
        End If

    End Sub

    Private Sub RadioNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioNew.CheckedChanged

    End Sub
End Class
