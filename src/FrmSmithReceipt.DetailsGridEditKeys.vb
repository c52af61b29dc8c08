' Controls keyboard input in the details grid and focus on the party combo. Enter pressed while
' editing a cell is passed on to the grid's KeyDown handler. Characters typed into columns above 5
' are kept or discarded based on the view mode, the company code, whether column 6 is editable and
' the selected method. Entering the party combo sends focus on to the party search box.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    Private Sub MsfDetails_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles MsfDetails.KeyDownEdit
        ' With RadioShow checked, the grid is view-only and every edit key is swallowed.
        If RadioShow.Checked = True Then e.Handled = True : Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Steps the cursor one column left and back, refocusing each time, before handing the
            ' stored E1 arguments to MsfDetails_KeyDown.
            MsfDetails.Col -= 1 : MsfDetails.Focus()
            MsfDetails.Col += 1 : MsfDetails.Focus()
            MsfDetails_KeyDown(MsfDetails, E1)
        End If
    End Sub
    Private Sub MsfDetails_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfDetails.KeyPress
    End Sub
    Private Sub MsfDetails_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles MsfDetails.KeyPressEdit
        If RadioShow.Checked = True Then e.Handled = True : Exit Sub
        With MsfDetails
            ' Column 15 accepts any typed key in all cases.
            If .Col = 15 Then Exit Sub
            If .Col > 5 Then
                ' For these listed company codes, every column above 5 accepts typing.
                If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Then
                ' Each method allows only its own columns. For example, "FW+MC" allows 8 and 10,
                ' so a key typed in column 7 is discarded. A method not listed here blocks
                ' nothing.
                ElseIf .Cols(6).AllowEditing = True Then
                    If CboMethod.Text = "W%+PGmMc" Then
                        If .Col = 7 Or .Col = 9 Then
                        Else : e.Handled = True
                        End If
                    ElseIf CboMethod.Text = "FW+MC" Then
                        If .Col = 8 Or .Col = 10 Then
                        Else : e.Handled = True
                        End If
                    ElseIf CboMethod.Text = "W%+MC" Then
                        If .Col = 7 Or .Col = 10 Then
                        Else : e.Handled = True
                        End If
                    ElseIf CboMethod.Text = "W%+FW+MC" Then
                        If .Col = 7 Or .Col = 8 Or .Col = 10 Then
                        Else : e.Handled = True
                        End If
                    ElseIf CboMethod.Text = "DirectPerGM" Then
                        If .Col = 9 Then
                        Else : e.Handled = True
                        End If
                    ElseIf CboMethod.Text = "PcsRate" Then
                        If .Col = 10 Then
                        Else : e.Handled = True
                        End If
                    End If
                Else
                    ' When column 6 is locked, typing is blocked in every column above 5 except
                    ' 15.
                    e.Handled = True
                End If
            End If
        End With
    End Sub
    Private Sub CmbParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Highlights the combo through BackColorSk with mode 1, then moves focus to the party
        ' search text box.
        Call BackColorSk(sender, 1)
        TxtSearchParty.Focus()
    End Sub
End Class
