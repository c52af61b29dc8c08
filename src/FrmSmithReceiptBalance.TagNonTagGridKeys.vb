' Handles keys in the tag/non-tag grid and the rate box. Typing is allowed only in columns 1 and
' 8. Enter in column 1 passes the cell to TxtTagNo's key handler. Enter elsewhere moves along the
' row and fills column 9 from columns 7 and 8. Delete removes the current row, F3 appends one, and
' these paths end by calling CalC to recompute.
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    Private Sub MsfTagNonTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTagNonTag.KeyDown
        With MsfTagNonTag
            If e.KeyCode = Keys.Enter And .Col <> 1 Then
                If .Col = .Cols.Count - 1 Then
                    ' A row is appended only from the last row and only once its column 9 value is
                    ' positive, so Enter cannot stack empty rows.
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
                        ' Column 9 is column 7 times the percentage in column 8: 12.5 and 91.60
                        ' give 12.5 × 91.6 / 100 = 11.450.
                        .Item(.Row, 9) = Format(Val(Val(.Item(.Row, 7) & "") * Val(.Item(.Row, 8) & "")) / 100, _
                                                 "0.000")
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
                TxtTagNo.Text = .Item(.Row, .Col) & ""
                ' The grid's own key arguments are passed on, so TxtTagNo_KeyDown sees the same
                ' Enter key.
                TxtTagNo_KeyDown(TxtTagNo, e)
            ElseIf e.KeyCode = Keys.Delete Then
                .Rows.Remove(.Row)
                CalC()
            ElseIf e.KeyCode = Keys.F3 Then
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                CalC()
            End If

        End With
    End Sub

    Private Sub MsfTagNonTag_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfTagNonTag.KeyPressEdit
        With MsfTagNonTag
            If .Col = 1 Or .Col = 8 Then
            Else
                ' Marking the keystroke handled blocks typing in every column other than 1 and 8.
                e.Handled = True
            End If
        End With
    End Sub

    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = 13 Then
            CalC()
        End If
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub


End Class
