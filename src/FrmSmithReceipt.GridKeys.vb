' Handles keyboard input for the Msf grid on a receipt form: it moves the cursor across columns,
' appends linked lines and removes them. Each new Msf row gets the next IntLineSet number in
' column 21. A matching MsfDetails row carries the same number in column 1, and that shared number
' joins the two grids. When RadioShow is checked, editing keys are swallowed. The edit-mode
' handler sends Enter back into Msf_KeyDown, and the key-press handler limits which characters
' each column accepts.
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        With Msf
            ' In show mode every key except Up and Down is marked handled, so the grid can be
            ' browsed but not changed.
            If RadioShow.Checked = True Then
                If e.KeyCode <> Keys.Up And e.KeyCode <> Keys.Down Then
                    e.Handled = True
                End If
                Exit Sub
            End If

            ' Enter on a grid holding a single row appends a line exactly as F3 does. The branches
            ' are tested in order and the first match wins.
            If e.KeyCode = Keys.Return And .Rows.Count = 1 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                IntLineSet = IntLineSet + 1
                ' Column 21 holds the line's link number. MsfDetails column 1 gets the same value
                ' below, and later loops use it to find this line's detail rows.
                Msf(Msf.Row, 21) = IntLineSet

                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails(MsfDetails.Row, 1) = IntLineSet
                MsfDetails(MsfDetails.Row, 0) = 1
                SnoFill(Msf)
                Msf.Col = 1
                Msf.Focus()
            ElseIf e.KeyCode = Keys.F3 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                Msf.Row = Msf.Rows.Count - 1
                IntLineSet = IntLineSet + 1
                Msf(Msf.Row, 21) = IntLineSet

                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails(MsfDetails.Row, 1) = IntLineSet
                MsfDetails(MsfDetails.Row, 0) = 1
                SnoFill(Msf)
                Msf.Col = 1
                Msf.Focus()

            ElseIf e.KeyCode = Keys.Return And Msf.Col = Msf.Cols.Count - 1 And .Row = .Rows.Count - 1 And Val(Msf(.Row, 16) & "") > 0 Then
                Msf.Rows.Count = Msf.Rows.Count + 1
                .Row = .Rows.Count - 1
                IntLineSet = IntLineSet + 1
                Msf(Msf.Row, 21) = IntLineSet

                MsfDetails.Rows.Count = MsfDetails.Rows.Count + 1
                MsfDetails.Row = MsfDetails.Rows.Count - 1
                MsfDetails(MsfDetails.Row, 1) = IntLineSet
                MsfDetails(MsfDetails.Row, 0) = 1
                SnoFill(Msf)
                Msf.Col = 1
                Msf.Focus()
            ElseIf e.KeyCode = Keys.Return And Msf.Col = 3 Then
                ' Column 5 is column 3 minus column 4. For example, 10.5 and 0.25 give 10.25, and
                ' an empty cell counts as zero through Val.
                Msf(Msf.Row, 5) = Val(Msf(.Row, 3) & "") - Val(Msf(.Row, 4) & "")
                Msf.Col = 4
                Msf.Focus()
            ElseIf e.KeyCode = Keys.Return And Msf.Col = 4 Then
                ' Visible detail rows sharing this line's link number are counted first. Columns 2
                ' and 5 are copied into a detail row only when exactly one such row exists, so a
                ' line with several detail rows keeps their own values.
                Msf(Msf.Row, 5) = Val(Msf(.Row, 3) & "") - Val(Msf(.Row, 4) & "")
                Dim intI, IntCnt As Integer
                IntCnt = 0
                For intI = 1 To MsfDetails.Rows.Count - 1
                    If MsfDetails.Rows(intI).Visible = True Then
                        If Val(MsfDetails(intI, 1) & "") = Val(.Item(Msf.Row, 21) & "") Then
                            IntCnt = IntCnt + 1
                        End If
                    End If
                Next
                For intI = 1 To MsfDetails.Rows.Count - 1
                    If MsfDetails.Rows(intI).Visible = True Then
                        If Val(MsfDetails(intI, 1) & "") = Val(.Item(Msf.Row, 21) & "") Then
                            MsfDetails.Row = intI
                            MsfDetails.Col = 2
                            If IntCnt = 1 Then
                                MsfDetails(MsfDetails.Row, 4) = Format(Val(Msf(Msf.Row, 2) & ""), "")
                                MsfDetails(MsfDetails.Row, 5) = Format(Val(Msf(Msf.Row, 5) & ""), "0.000")
                            End If
                            ' Focus moves to MsfDetails column 2 for each match. With several
                            ' matches, the cursor ends on the last one.
                            MsfDetails.Focus()
                        End If
                    End If
                Next
            ElseIf e.KeyCode = Keys.Return And Msf.Col = 13 Then
                ' From column 13, Enter jumps straight to column 22.
                Msf.Col = 22
                Msf.Focus()
            ElseIf e.KeyCode = Keys.Return And Msf.Col = 22 Then
                Msf.Col = 23
                ' Moves to column 23 and re-enters this handler, passing conset.E1 as the key
                ' arguments.
                Msf_KeyDown(Msf, conset.E1)
            ElseIf e.KeyCode = Keys.Return And Msf.Col <> Msf.Cols.Count - 1 Then
                ' In any other column, Enter advances one column and is marked handled.
                e.Handled = True
                .Row = .Row
                .Col = .Col + 1
                .Focus()
            ElseIf e.KeyCode = Keys.Delete Or (e.KeyCode = Keys.D AndAlso e.Modifiers = Keys.Alt) Then
                ' In modify mode, a Lot row is looked up in the stock database. It must match the
                ' selected MsfShow bill and this row number, not be marked de = 'Y', and have
                ' CPiece above zero. If such a row exists, the delete is refused. Single quotes in
                ' text values are doubled.
                If RadioModify.Checked = True Then
                    Dim RsTag As System.Data.SqlClient.SqlDataReader
                    RsTag = SKDATA("Select * from [" & HOServer & "]." & STOCKDB & ".Dbo.Lot where BillNo='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "BillNos") & ""), "'", "''") & "' and RefNo=" & Val(MsfShow.Item(MsfShow.Row, "RefNo") & "") & " and RecIssNo=" & Val(MsfShow.Item(MsfShow.Row, "BillNo") & "") & " and YearControl='" & Replace(Trim(MsfShow.Item(MsfShow.Row, "YearControl") & ""), "'", "''") & "' and IDate='" & Format(MsfShow.Item(MsfShow.Row, "RDate"), "dd/MMM/yyyy") & "'  and Branch=" & Val(MsfShow.Item(MsfShow.Row, "Branch") & "") & " and isnull(de,'')<>'Y' and isnull(CPiece,0)>0 and IntlineSet=" & Msf.Row, TranCon)
                    If RsTag.Read Then
                        MsgBox("Already Tag Generate So Not Allow Edit")
                        Exit Sub
                    End If
                End If
' Removing a row shifts the indices below it, so the scan restarts from row 1 until no detail row
' carries this line's link number.
Again:
                Dim IntJ As Integer = 0
                For IntJ = 1 To MsfDetails.Rows.Count - 1
                    If Val(MsfDetails(IntJ, 1) & "") = Val(.Item(Msf.Row, 21) & "") Then
                        MsfDetails.Rows.Remove(IntJ)
                        GoTo Again
                    End If
                Next
                Dim IntRow As Integer
                IntRow = Msf.Row - 1
                ' The Msf row is hidden rather than removed, so the row indices of the other lines
                ' do not shift.
                Msf.Rows(Msf.Row).Visible = False
                SnoFill(Msf)
                CalC()
            End If
        End With
    End Sub

    ''' <summary>
    ''' In edit mode, Enter returns focus to the grid and re-runs Msf_KeyDown, so navigation follows
    ''' the same rules. Other keys in columns above 3 are swallowed.
    ''' </summary>
    Private Sub Msf_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles Msf.KeyDownEdit
        If RadioShow.Checked = True Then
            e.Handled = True
            Exit Sub
        End If
        With Msf
            If e.KeyCode = 13 And .Col = Msf.Cols.Count - 1 Then
                Msf.Focus()
                Msf_KeyDown(Msf, conset.E1)
            ElseIf e.KeyCode = 13 And Msf.Col <> Msf.Cols.Count - 1 Then
                e.Handled = True
                Msf.Focus()
                Msf_KeyDown(Msf, conset.E1)
            ElseIf .Col > 3 Then

                e.Handled = True
            End If
        End With
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
    End Sub

    ''' <summary>
    ''' Filters typed characters by column. Columns 1 and 13 accept anything, columns above 4 accept
    ''' nothing, and columns up to 4 accept only digits, backspace (code 8) and the decimal point.
    ''' </summary>
    Private Sub Msf_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles Msf.KeyPressEdit
        If RadioShow.Checked = True Then
            e.Handled = True
            Exit Sub
        End If
        With Msf
            If .Col = 1 Then

            ElseIf .Col = 13 Then
            ElseIf .Col > 4 Then
                e.Handled = True
            ElseIf (Not IsNumeric(e.KeyChar)) And (Asc(e.KeyChar) <> 8 And Chr(Asc(e.KeyChar)) <> ".") Then
                e.Handled = True
            End If
        End With
    End Sub
End Class
