' Pressing Delete on LstAdd removes its first selected row, renumbers the rows from 1 and calls
' calc, which sums each row's third column into TxtTotal.
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim ro As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()

                ' Keeps the first column a 1-based sequence; deleting row 2 of 3 turns old row 3
                ' into 2.
                For ro = 1 To .Items.Count
                    .Items(ro - 1).Text = ro
                Next
                Call calc()
            End If
        End With
    End Sub

    Private Sub calc()
        Dim r As Integer = 0
        TxtTotal.Text = ""
        With LstAdd
            For r = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(r).SubItems(2).Text)
            Next
        End With
        ' A zero sum, including an empty list, leaves the box blank rather than showing 0.00.
        If Val(TxtTotal.Text) = 0 Then
            TxtTotal.Text = ""
        Else
            TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
        End If

    End Sub
End Class
