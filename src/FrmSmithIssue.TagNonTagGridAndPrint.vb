' Handles keyboard navigation and editing for the tag/non-tag entry grid, and prints the selected
' MsfShow row. Enter moves through the grid's columns. On column 8 it formats that value, computes
' column 9 from columns 7 and 8, and jumps to the last column. On the last column of the last row
' it appends a row. Enter (outside column 1), Delete and F3 all call CalC to recompute. Printing
' writes a small key/value file and then calls RecPrint.
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfTagNonTag_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTagNonTag.KeyDown
        With MsfTagNonTag
            If e.KeyCode = Keys.Enter And .Col <> 1 Then
                If .Col = .Cols.Count - 1 Then
                    ' A row is appended only when the cursor is on the final row and its column 9
                    ' value is positive, so an empty line never spawns another.
                    If .Row = .Rows.Count - 1 And Val(.Item(.Row, 9) & "") > 0 Then
                        .Rows.Count = .Rows.Count + 1
                        .Row = .Row + 1
                        .Col = 1
                        .Focus()
                    Else
                    End If
                Else
                    If .Col = 8 Then
                        .Item(.Row, 8) = Format(Val(.Item(.Row, 8) & ""), "0.00")
                        ' Column 9 is column 7 times column 8 divided by 100; for example 12.5 and
                        ' 80.00 give 10.000.
                        .Item(.Row, 9) = Format(Val(Val(.Item(.Row, 7) & "") * Val(.Item(.Row, 8) & "")) / 100, "0.000")
                        .Row = .Row
                        .Col = .Cols.Count - 1
                        .Focus()
                    Else
                        .Row = .Row
                        .Col = .Col + 1
                        .Focus()
                    End If
                End If
                CalC()
            ElseIf e.KeyCode = Keys.Enter And .Col = 1 Then
                ' Enter on column 1 copies the cell into the tag-number box and reuses that box's
                ' Enter handling with the same key arguments.
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.Delete Then
                .Rows.Remove(.Row)
                CalC()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                CalC()
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape switches to the tab at index 2 and focuses the amount grid.
                TabControl1.SelectedIndex = 2
                MsfAmount.Focus()
            End If
        End With
    End Sub
    Private Sub MsfTagNonTag_KeyDownEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfTagNonTag.KeyDownEdit
        With MsfTagNonTag
            If .Col = 8 And e.KeyCode = Keys.Enter Then
                .Col = 8
                .Row = .Row
                .Focus()
                ' Re-enters the grid's KeyDown handler with conset.E1 as its key arguments, so
                ' Enter while editing column 8 follows the same path.
                MsfTagNonTag_KeyDown(MsfTagNonTag, conset.E1)
            End If
        End With
    End Sub

    Private Sub MsfTagNonTag_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfTagNonTag.KeyPress
    End Sub
    Private Sub MsfTagNonTag_KeyPressEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfTagNonTag.KeyPressEdit
        With MsfTagNonTag
            ' Only columns 1 and 8 accept typed characters; keystrokes in any other column are
            ' marked handled and discarded.
            If .Col = 1 Or .Col = 8 Then

            Else
                e.Handled = True
            End If
        End With
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CalC()
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        On Error GoTo err
        With MsfShow
            ' Output mode replaces any earlier file contents, and the file stays on file number 1
            ' until closed.
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item(.Row, "RefNo") & ""))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item(.Row, "BillNo") & ""))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item(.Row, "YearControl") & ""))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
            FileClose(1)
            RecPrint()
        End With
        Exit Sub
err:
        MsgBox(Err.Description)
        FileClose(1)
    End Sub

End Class
