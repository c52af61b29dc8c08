' Handles keyboard and mouse input for the return-entry grid Msf, where each line carries a number
' in column 21 that links it to its rows in MsfDetails by column 1. Keys add lines, move across
' cells, compute column 5 as column 3 minus column 4, and delete a line together with its detail
' rows. In column 1 a popup grid, MsfSaProduct, lists the products tied to the chosen party.
' Typing in CboSASubName filters it, and Enter writes the product back to the line. Changing the
' current row shows only that line's detail rows.
Imports System.Data.SqlClient
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            Dim I, J As Integer
            ' In show mode the grid is read-only: only Up and Down get through, so the user can
            ' browse but not edit.
            If RadioShow.Checked = True Then
                If e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Down Then
                    e.Handled = True
                End If
                Exit Sub
            ElseIf e.KeyCode = Keys.Return And .Rows.Count = 1 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                ' IntLineSet only grows and is never reused after a delete, so a line number stays
                ' unique. It ties the new grid row to the detail row created just after it.
                IntLineSet = IntLineSet + 1
                .Item(.Row, 21) = IntLineSet
                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails.Item(MsfDetails.Row, 1) = IntLineSet
                ' Column 0 of the new detail row is set to 1.
                MsfDetails.Item(MsfDetails.Row, 0) = 1
                Call SnoFill(Msf)
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                IntLineSet = IntLineSet + 1
                .Item(.Row, 21) = IntLineSet
                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails.Item(MsfDetails.Row, 1) = IntLineSet
                MsfDetails.Item(MsfDetails.Row, 0) = 1
                Call SnoFill(Msf)
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = .Cols.Count - 6 And .Row = .Rows.Count - 1 And Val(.Item(.Row, 16) & "") > 0 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                IntLineSet = IntLineSet + 1
                .Item(.Row, 21) = IntLineSet
                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails.Item(MsfDetails.Row, 1) = IntLineSet
                MsfDetails.Item(MsfDetails.Row, 0) = 1
                Call SnoFill(Msf)
                .Col = 1
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 3 Then
                .Item(.Row, 5) = Val(.Item(.Row, 3) & "") - Val(.Item(.Row, 4) & "")
                .Col = 4
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 4 Then
                .Item(.Row, 5) = Val(.Item(.Row, 3) & "") - Val(.Item(.Row, 4) & "")
                For I = 1 To MsfDetails.Rows.Count - 1
                    If MsfDetails.Rows(I).Visible = True Then
                        If Val(MsfDetails.Item(I, 1) & "") = Val(.Item(.Row, 21) & "") Then
                            MsfDetails.Row = I
                            MsfDetails.Col = 2
                            If Val(MsfDetails.Item(MsfDetails.Row, 5) & "") = 0 Then
                                MsfDetails.Item(MsfDetails.Row, 4) = Format(Val(.Item(.Row, 2) & ""), "")
                                MsfDetails.Item(MsfDetails.Row, 5) = Format(Val(.Item(.Row, 5) & ""), "0.000")
                            End If
                            MsfDetails.Focus()
                        End If
                    End If
                Next
            ElseIf e.KeyCode = Keys.Return And .Col = 13 Then
                .Col = 15
                ' Jumps straight from column 13 to 15, then runs this handler again with conset.E1
                ' from that cell.
                Call Msf_KeyDown(Msf, conset.E1)
            ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or e.KeyCode = Keys.D And e.Modifiers = Keys.Alt Then
                J = 0
DelLine:
                ' The For bound is fixed when the loop starts and removing a row shifts later rows
                ' up. So after each removal the scan restarts from the top until no detail row
                ' still carries this line's number.
                For J = 1 To MsfDetails.Rows.Count - 1
                    If Val(MsfDetails.Item(J, 1) & "") = Val(.Item(.Row, 21) & "") Then
                        MsfDetails.Rows.Remove(J)
                        GoTo DelLine
                    End If
                Next
                J = .Row - 1
                ' The line is hidden, not removed, so row indexes and the line numbers in column
                ' 21 stay as they were.
                .Rows(.Row).Visible = False
                Call SnoFill(Msf)
            End If
        End With
    End Sub
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If RadioShow.Checked = True Then
            e.Handled = True
        Else
            With Msf
                ' Return inside the cell editor is passed to Msf_KeyDown, so moving to the next
                ' cell works the same whether or not a cell is being edited.
                If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then
                    Msf.Focus()
                    Call Msf_KeyDown(Msf, conset.E1)
                ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                    e.Handled = True
                    Msf.Focus()
                    Call Msf_KeyDown(Msf, conset.E1)
                ' Other keys are blocked in the editor for columns above 3.
                ElseIf .Col > 3 Then
                    e.Handled = True
                End If
            End With
        End If
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
    End Sub
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        If RadioShow.Checked = True Then
            e.Handled = True
        Else
            With Msf
                ' Columns 1 and 13 take any character, and columns above 4 take none. The
                ' remaining columns take only digits, backspace (code 8) and a decimal point.
                If .Col = 1 Then
                ElseIf .Col = 13 Then
                ElseIf .Col > 4 Then
                    e.Handled = True
                ElseIf Not IsNumeric(e.KeyChar) And Asc(e.KeyChar) <> 8 And Chr(Asc(e.KeyChar)) <> "." Then
                    e.Handled = True
                End If
            End With
        End If
    End Sub
    Private Sub FillProduct()
        ' With only the header row there is no line to pick a product for, so a first line is
        ' created instead.
        If Msf.Rows.Count = 1 Then
            Call Msf_KeyDown(Msf, conset.E1)
        ElseIf Msf.Col = 1 Then
            With MsfSaProduct
                Dim J As Integer
                J = 0
                ' Places the popup under the current row: row 2 gives J = 3 and Top = 3 * 19 + 152
                ' = 209. Row -1 would give J = 0, which is raised to 1.
                J = Msf.Row + 1
                If J = 0 Then J = 1
                .Top = J * 19 + 152
                .Width = 550
                .Height = 225
                .Left = 20
                ' If the popup is already open it is not loaded again, which keeps the list and
                ' the user's place in it.
                If .Visible = True Then Exit Sub Else .Visible = True
                Dim cn As New SqlConnection
                Dim da As SqlDataAdapter
                Dim ds As DataSet
                cn.ConnectionString = MainStr
                cn.Open()
                Dim str As String = ""
                str = "Select 0 SNo,SubShName Product,SubProName Description,SubCode From SubProduct "
                ' The customer code is the text after the backtick in CmbParty, passed through
                ' Val: "Name `25" gives 25. With no backtick, InStr returns 0 and Mid reads the
                ' whole text.
                str = str & " where isnull(Active,'')<>'N' and SubCode in(Select subcode from SmithHMMCWastage where isnull(de,'')<>'Y' and CusCode=" & Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) & ")"
                str = str & " order by SubShName"
                da = New SqlDataAdapter(str, cn)
                ds = New DataSet
                da.Fill(ds, "SKSalProduct" & Node_ID)
                cn.Close()
                .DataSource = Nothing
                .DataSource = ds.Tables("SKSalProduct" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 100
                .Cols(2).Width = 350
                ' SubCode is hidden but kept, because an Enter in the popup reads it from column
                ' 3.
                .Cols(3).Visible = False
                .Refresh()
                Dim I1 As Integer
                For I1 = 1 To .Rows.Count - 1
                    .Item(I1, 0) = I1
                Next
                ' Focus goes to the search box so typing filters the list while the popup stays
                ' open.
                CboSASubName.Focus()
            End With
        End If
    End Sub
    Private Sub Msf_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Msf.MouseDoubleClick
        If Msf.Rows.Count = 1 Then
            Call Msf_KeyDown(Msf, conset.E1)
        Else
            Call FillProduct()
        End If
    End Sub
    Private Sub CboSASubName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.Click
        Call Msf_MouseDoubleClick(Msf, e)
    End Sub
    Private Sub MsfSaProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSaProduct.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfSaProduct.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            Msf.Item(Msf.Row, 1) = MsfSaProduct.Item(MsfSaProduct.Row, 1) & ""
            ' Column 16 receives the SubCode. A value above zero there lets Return in the column
            ' six from the end add a new line.
            Msf.Item(Msf.Row, 16) = Val(MsfSaProduct.Item(MsfSaProduct.Row, 3) & "")
            ' The same Enter is passed on so the grid moves on from the product cell as if Enter
            ' had been pressed there.
            Msf_KeyDown(Msf, e)
            Msf.Focus()
            MsfSaProduct.Visible = False
        End If
    End Sub
    Private Sub CboSASubName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSASubName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsfSaProduct.Visible = True Then
                Call MsfSaProduct_KeyDown(MsfSaProduct, e)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            ' Down arrow moves focus from the search box into the popup list.
            If MsfSaProduct.Visible = True Then MsfSaProduct.Focus()
        End If
    End Sub
    Private Sub CboSASubName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        ' The first keystroke in the search box opens the popup when it is closed.
        If MsfSaProduct.Visible = False Then
            Call FillProduct()
        End If
    End Sub
    Private Sub CboSASubName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSASubName.TextChanged
        If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
            Dim I As Integer
            With MsfSaProduct
                For I = 1 To .Rows.Count - 1
                    On Error Resume Next
                    ' Selects the first product whose short name starts with the typed text,
                    ' ignoring case. On Error Resume Next lets the scan go on past any row that
                    ' raises an error.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(I, 1) & ""), 1, Len(CboSASubName.Text))) Then .Row = I : .Col = 1 : Exit For
                Next
            End With
        End If
    End Sub
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        With MsfDetails
            Dim I As Integer
            If Msf.Row < 0 Then
                Exit Sub
            End If
            ' Shows only the detail rows whose column 1 matches the current line's column 21, so
            ' MsfDetails always shows the selected line's details.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                    .Rows(I).Visible = True
                Else
                    .Rows(I).Visible = False
                End If
            Next
            Call CalC()
        End With
    End Sub
    Private Sub VisibleSep()
        Dim FrmObj As Form
        For Each FrmObj In Application.OpenForms
            ' Minimizes every open form except one tagged "mainform" and this form, matched by
            ' name.
            If Trim(FrmObj.Tag) <> "mainform" And Trim(FrmObj.Name) <> Me.Name Then FrmObj.WindowState = FormWindowState.Minimized
        Next
    End Sub
End Class
