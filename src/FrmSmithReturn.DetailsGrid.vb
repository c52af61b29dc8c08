' Drives keyboard entry in the MsfDetails grid, whose rows break down the selected row of the Msf
' grid, and rolls the detail figures back into that row. A detail row belongs to the Msf row whose
' column 21 value equals the detail row's column 1 value. On Return, the KeyDown handler moves the
' cursor column by column. After some entry columns it calls FillWastate and FillDetails so that
' derived values are refreshed before the cursor moves on. On Escape, or when no more detail rows
' are allowed, focus goes back to Msf column 13. FillDetails reformats and derives each detail
' row, then rebuilds the Msf row's totals.
Partial Public Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

#Region "Grid Events"

    Private Sub MsfDetails_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetails.KeyDown
        With MsfDetails
            ' While RadioShow is checked the grid is read-only: Up and Down pass through and every
            ' other key is swallowed.
            If RadioShow.Checked = True Then
                If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then Exit Sub
                e.Handled = True
                Exit Sub
            End If
            ' With only the header row there is no detail row to act on, so Return does nothing.
            If e.KeyCode = Keys.Return And .Rows.Count = 1 Then Exit Sub
            If e.KeyCode = Keys.Return And .Col = .Cols.Count - 1 Then 'last col
                Dim SNo = 0.0
                ' Sums column 5 over the detail rows linked to the current Msf row, and a new row
                ' is added only while that sum is below the Msf row's column 5. For example, a
                ' limit of 10 with linked rows of 4 and 2 gives 6, so a row is added. At 10 or
                ' more, focus returns to Msf instead.
                For i = 1 To .Rows.Count - 1
                    If Val(.Item(i, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then SNo = Val(SNo) + Val(.Item(i, 5) & "")
                Next
                If Val(SNo) < Val(Msf.Item(Msf.Row, 5) & "") Then
                    .Rows.Count = .Rows.Count + 1
                    .Row = .Rows.Count - 1
                    ' Column 1 of the new row is set from IntLineSet, which is the value later
                    ' compared against Msf column 21.
                    .Item(MsfDetails.Row, 1) = IntLineSet
                    .Col = 2
                    .Focus()
                Else
                    Msf.Row = Msf.Row
                    Msf.Col = 13
                    Msf.Focus()
                    Exit Sub
                End If
            ElseIf e.KeyCode = Keys.Return And .Col = 2 Then
                .Col = 3
                .Focus()
            ElseIf e.KeyCode = Keys.Return And .Col = 3 Then
                ' Recomputes before the cursor moves so the next column shows values derived from
                ' the entry just made.
                FillWastate()
                FillDetails()
                .Col = 4
                .Focus()
                Exit Sub
            ElseIf e.KeyCode = Keys.Return And .Col = 5 Then
                FillWastate()
                FillDetails()
                .Col = 15
                .Focus()

            ElseIf e.KeyCode = Keys.Return And .Col = 15 Then
                e.Handled = True
                ' Column 16 is column 15 times column 4. For example, 2.4 and 3 give 7.2, which
                ' FillDetails then rounds and shows as 7.00.
                .Item(.Row, 16) = Val(.Item(.Row, 15) & "") * Val(.Item(.Row, 4) & "")
                FillDetails()
                .Col = 16
                ' Re-enters this handler with the same Return key and column 16 selected, so
                ' whichever Return branch matches column 16 decides the next move.
                MsfDetails_KeyDown(MsfDetails, e)
            ElseIf e.KeyCode = Keys.Return And .Col <> .Cols.Count - 1 Then
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                FillDetails()
                .Focus()

            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D And e.Modifiers = Keys.Alt) Then
                ' Totals are recalculated once the row is removed.
                .Rows.Remove(.Row)
                FillDetails()
            ElseIf e.KeyCode = Keys.Escape Then
                Msf.Row = Msf.Row
                Msf.Col = 13
                Msf.Focus()
            End If
        End With
    End Sub

#End Region

#Region "Function & Procedure"
    Private Sub FillDetails()
        With MsfDetails
            Dim Row As Integer = 0
            ' The Msf columns that the loop adds into are blanked first, so repeated calls rebuild
            ' the totals instead of adding to the old ones.
            Msf.Item(Msf.Row, 6) = ""
            Msf.Item(Msf.Row, 14) = ""
            Msf.Item(Msf.Row, 12) = ""
            Msf.Item(Msf.Row, 6) = ""
            For Row = 1 To .Rows.Count - 1
                ' Rows without a positive column 3 are left unformatted and add nothing to the Msf
                ' totals.
                If Val(.Item(Row, 3) & "") > 0 Then
                    .Item(Row, 3) = Format(Val(.Item(Row, 3) & ""), "0.000")
                    .Item(Row, 5) = Format(Val(.Item(Row, 5) & ""), "0.000")
                    .Item(Row, 7) = Format(Val(.Item(Row, 7) & ""), "0.00")
                    .Item(Row, 8) = Format(Val(.Item(Row, 8) & ""), "0.000")
                    .Item(Row, 9) = Format(Val(.Item(Row, 9) & ""), "0.00")
                    .Item(Row, 10) = Format(Val(.Item(Row, 10) & ""), "0.00")
                    .Item(Row, 12) = Format(Val(.Item(Row, 12) & ""), "0.00")
                    .Item(Row, 13) = Val(.Item(Row, 8) & "") * Val(.Item(Row, 4) & "")
                    .Item(Row, 13) = Format(Val(.Item(Row, 13) & ""), "0.000")
                    .Item(Row, 14) = Format(Val(.Item(Row, 14) & ""), "0.00")
                    .Item(Row, 15) = Format(Val(.Item(Row, 15) & ""), "0.00")
                    ' The product is rounded to a whole number here and then shown with two
                    ' decimals.
                    .Item(Row, 16) = Format(Val(.Item(Row, 15) & "") * Val(.Item(Row, 4) & ""), "0")
                    .Item(Row, 16) = Format(Val(.Item(Row, 16) & ""), "0.00")
                    ' A positive column 7 replaces the column 8 times column 4 result with column
                    ' 7 percent of column 5. For example, 5 and 10 give 0.50.
                    If Val(.Item(Row, 7) & "") > 0 Then .Item(Row, 13) = Format((((Val(.Item(Row, 7) & "") * Val(.Item(Row, 5) & "")) / 100)), "0.00")
                    ' Column 14 is column 10 times column 4 when column 10 is set, otherwise
                    ' column 9 times column 5, otherwise zero.
                    If Val(.Item(Row, 10) & "") > 0 Then
                        .Item(Row, 14) = Format(Val(.Item(Row, 10) & "") * Val(.Item(Row, 4) & ""), "0")
                    ElseIf Val(.Item(Row, 9) & "") > 0 Then
                        .Item(Row, 14) = Format(Val(.Item(Row, 9) & "") * Val(.Item(Row, 5) & ""), "0")
                    Else
                        .Item(Row, 14) = 0
                    End If
                    ' Only rows linked to the current Msf row feed it. Msf columns 8 and 9 are
                    ' overwritten, so the last linked row wins, while columns 6, 12 and 14
                    ' accumulate across linked rows.
                    If Val(.Item(Row, 1) & "") = Val(Msf.Item(Msf.Row, 21) & "") Then
                        Msf.Item(Msf.Row, 3) = Format(Val(Msf.Item(Msf.Row, 3) & ""), "0.000")
                        Msf.Item(Msf.Row, 4) = Format(Val(Msf.Item(Msf.Row, 4) & ""), "0.000")
                        Msf.Item(Msf.Row, 5) = Format(Val(Msf.Item(Msf.Row, 5) & ""), "0.000")
                        Msf.Item(Msf.Row, 6) = Format(Val(Msf.Item(Msf.Row, 6) & ""), "0.000")
                        Msf.Item(Msf.Row, 9) = .Item(Row, 7) & ""
                        Msf.Item(Msf.Row, 8) = Format(Val(.Item(Row, 12) & ""), "0.000")
                        Msf.Item(Msf.Row, 14) = Format(Val(Val(Format(Val(.Item(Row, 16) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 14) & "")), "0.00")
                        Msf.Item(Msf.Row, 12) = Format(Val(Val(Format(Val(.Item(Row, 14) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 12) & "")), "0.00")
                        Msf.Item(Msf.Row, 6) = Format(Val(Val(Format(Val(.Item(Row, 13) & ""), "0.000")) + Val(Msf.Item(Msf.Row, 6) & "")), "0.000")
                        Msf.Item(Msf.Row, 7) = Format((Val(Msf.Item(Msf.Row, 5) & "") + Val(Msf.Item(Msf.Row, 6) & "")), "0.000")
                        Msf.Item(Msf.Row, 10) = Format((Val(Msf.Item(Msf.Row, 8) & "") + Val(Msf.Item(Msf.Row, 9) & "")), "0.00")
                        ' Column 11 is column 10 percent of column 5 when column 9 is positive,
                        ' otherwise of column 5 plus column 6. For example, column 5 of 10 with
                        ' column 10 of 3 gives 0.300.
                        If Val(Msf.Item(Msf.Row, 9) & "") > 0 Then
                            Msf.Item(Msf.Row, 11) = Format(Val((Val(Msf.Item(Msf.Row, 5) & "")) * (Val(Msf.Item(Msf.Row, 10) & "")) / 100), "0.000")
                        Else
                            Msf.Item(Msf.Row, 11) = Format(Val((((Val(Msf.Item(Msf.Row, 5) & "")) + (Val(Msf.Item(Msf.Row, 6) & "")))) * (Val(Msf.Item(Msf.Row, 10) & "")) / 100), "0.000")
                        End If
                        Msf.Item(Msf.Row, 12) = Format(Val(Msf.Item(Msf.Row, 12) & ""), "0.00")
                        Msf.Item(Msf.Row, 13) = Format(Val(Msf.Item(Msf.Row, 13) & ""), "0.00")
                        Msf.Item(Msf.Row, 14) = Format(Val(Msf.Item(Msf.Row, 14) & ""), "0.00")
                    End If
                End If
            Next
        End With
    End Sub

#End Region
End Class
