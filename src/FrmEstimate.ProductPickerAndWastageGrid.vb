' Handlers for the product-picker and wastage grids on the estimate form. Typing in CboSASubName
' jumps the cursor in MsfSaProduct to the first row whose column 1 starts with the typed text.
' MsfSA's KeyPressEdit decides by column, and partly by whether column 78 holds text, which cells
' accept keystrokes. Enter in MsfWastage moves down one row in column 2, Escape hides the wastage
' frame, and Button6 hides it and returns focus to column 97 of the same MsfSA row.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Convert
Imports ADODB

Partial Public Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Private Sub CboSASubName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles CboSASubName.KeyPress
        If MsfSaProduct.Visible = False Then
            FillProduct()
        End If
    End Sub

    Private Sub CboSASubName_TextChanged(sender As Object, e As System.EventArgs) Handles CboSASubName.TextChanged

        With MsfSaProduct
            ' The search runs only while the picker grid is showing, so text typed with the picker
            ' hidden moves nothing.
            If Trim(CboSASubName.Text) <> "" And MsfSaProduct.Visible = True Then
                For r = 0 To .Rows.Count - 1
                    On Error Resume Next
                    ' The match is a case-insensitive prefix match, so "go" selects a row reading
                    ' "Gold Ring" because its first two characters, uppercased, are "GO". Only the
                    ' first such row is chosen.
                    If UCase(CboSASubName.Text) = UCase(Mid(Trim(.Item(r, 1) & ""), 1, Len(Me.CboSASubName.Text))) Then
                        .Row = r
                        .Col = 1
                        Exit For
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub MsfSA_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfSA.KeyPressEdit
        Dim ds As SqlDataReader
        With MsfSA
            If .Col = 82 Then
                Exit Sub
            ElseIf .Col = 83 And e.KeyChar <> Chr(13) Then 'for batch
                ' The subcode is read from after the first backtick in column 11, so "ABC`12"
                ' gives 12. With no backtick, InStr returns 0 and Mid starts at 1, so Val parses
                ' the leading digits of the whole cell.
                ds = conset.SKDATA("Select * from SubProduct with (nolock) where Subcode=" & Val(Val(Mid(Trim(.Item(.Row, 11) & ""), InStr(Trim(.Item(.Row, 11) & ""), "`") + 1))), conset.MainCon)
                If ds.Read = True Then
                    ' Keys are blocked when the subproduct's Taged field is "N" or when no
                    ' subproduct row exists.
                    If UCase(Trim(ds.Item("Taged") & "")) = "N" Then e.Handled = True
                Else
                    e.Handled = True
                End If
            ' Enter in column 83 reaches this branch. Columns 81, 83 and 97 are tested here before
            ' the column-78 rules below, so those rules never block them.
            ElseIf .Col = 83 Or .Col = 81 Or .Col = 97 Then ' tunch and net weight and division
                Exit Sub
            ElseIf .Col > 78 And Trim(.Item(.Row, 78) & "") <> "" Then
                e.Handled = True
            ElseIf .Col > 83 And Trim(.Item(.Row, 78) & "") = "" Then
                e.Handled = True
            ElseIf .Col = 80 Then
                If MsfSaProduct.Visible = False Then
                    e.Handled = True
                End If
            ElseIf .Col = 79 Then
                ' Only Y or N is accepted. It is uppercased and written to the cell, and the Esc
                ' keystroke then closes the editor.
                If UCase(Chr(Asc(e.KeyChar))) = "N" Or UCase(Chr(Asc(e.KeyChar))) = "Y" Then
                    e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
                    .Item(.Row, .Col) = UCase(Chr(Asc(e.KeyChar)))
                    SendKeys.Send("{Esc}")
                Else

                    e.Handled = True
                End If
            End If
        End With
    End Sub

    Private Sub MsfSA_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles MsfSA.MouseDoubleClick
        FillProduct()
    End Sub

    Private Sub MsfWastage_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MsfWastage.KeyDown
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                ' The row moves down only when it is not already the last row.
                If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                .Col = 2
                .Focus()
            ElseIf e.KeyCode = Keys.Escape Then
                FrameWastage.Visible = False
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfWastage.KeyDownEdit
        With MsfWastage
            If e.KeyCode = Keys.Enter Then
                If .Row < .Rows.Count - 1 Then .Row = .Row + 1
                .Col = 2
                .Focus()
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub MsfWastage_KeyPressEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfWastage.KeyPressEdit
        With MsfWastage
            If Chr(Asc(e.KeyChar)) = "Enter" Then
                .Row = .Row + 1
                .Col = 2
                .Focus()
            ElseIf .Col <> 2 Then
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Button6_Click(sender As Object, e As System.EventArgs) Handles Button6.Click
        Dim i As Integer = 0
        ShowSave()
        FrameWastage.Visible = False
        With MsfSA
            .Row = .Row
            .Col = 97
            .Focus()
        End With
    End Sub

End Class
