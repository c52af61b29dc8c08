' Keeps TxtCredit equal to the sum of column 6 of the outstanding grid and checks it against
' TxtIssueAmt. Entering a cell or pressing Enter, R or Escape runs calc27, which rebuilds the
' total from scratch each time. Escape and Multiply move focus to TxtRemarks only when the issue
' amount is not below the credit total.
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub TxtRemarks_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRemarks.TextChanged

    End Sub


    Private Sub MsfOutStanding_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfOutStanding.EnterCell
        With MsfOutStanding
            calc27()

        End With
    End Sub

    ''' <summary>
    ''' Row 0 is skipped as the header. Val turns blank or non-numeric cells into 0, so rows cleared
    ''' by R add nothing.
    ''' </summary>
    Private Sub calc27()
        Dim I As Integer
        TxtCredit.Text = 0
        For I = 1 To MsfOutStanding.Rows.Count - 1
            TxtCredit.Text = Val(TxtCredit.Text) + Val(MsfOutStanding(I, 6))
        Next
    End Sub

    Private Sub MsfOutStanding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfOutStanding.KeyDown
        With MsfOutStanding
            If e.KeyCode = Keys.Enter Then
                ' A count of 1 means only the header row exists, so there is no data row to fill.
                If .Rows.Count = 1 Then
                    TxtRemarks.Focus()
                    Exit Sub
                End If
                ' Column 6 takes column 5 negated to two decimals, so -150 becomes 150.00.
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")

                calc27()
                If (Val(TxtIssueAmt.Text) < Val(TxtCredit.Text)) Then
                    MsgBox("Amount Not Tally " & Format(Val(TxtIssueAmt.Text), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                End If
            ElseIf e.KeyCode = Keys.R Then
                ' Marking the key handled keeps R from reaching the grid as typed input.
                e.Handled = True
                Dim i As Integer
                For i = 1 To .Rows.Count - 1
                    .Item(i, 6) = ""
                Next
                calc27()
            ElseIf e.KeyCode = Keys.Escape Then
                calc27()
                If (Val(TxtIssueAmt.Text) < Val(TxtCredit.Text)) Then
                    MsgBox("Amount Not Tally " & Format(Val(TxtIssueAmt.Text), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                Else
                    TxtRemarks.Focus()
                End If
            ElseIf e.KeyCode = Keys.Multiply Then
                calc2()
                If (Val(TxtIssueAmt.Text) < Val(TxtCredit.Text)) Then
                    MsgBox("Amount Not Tally " & Format(Val(TxtIssueAmt.Text), "0.00") & "  To " & Format(Val(TxtCredit.Text), "0.00"))
                Else
                    TxtRemarks.Focus()
                End If
            End If
        End With
    End Sub
    Private Sub calc2()

    End Sub


End Class
