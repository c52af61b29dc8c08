' Pressing Delete on a selected LstAdd row removes it, renumbers the remaining rows and recomputes
' TxtTotal from each row's third column.
Imports System.Data.OleDb
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub LstAdd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim i As Integer
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then
                .SelectedItems(0).Remove()
                ' Renumbers the first column from 1, so deleting the middle row of rows 1, 2, 3
                ' leaves 1, 2.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = i
                Next
                calc()
            End If
        End With
    End Sub
    Private Sub calc()
        Dim cnt As Integer = 0
        TxtTotal.Text = ""
        With LstAdd
            For cnt = 0 To .Items.Count - 1
                ' Val reads non-numeric text as 0.
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(cnt).SubItems(2).Text)
            Next
        End With
        ' A zero total is shown blank; any other total gets two decimals, so 12.5 becomes 12.50.
        If Val(TxtTotal.Text) = 0 Then TxtTotal.Text = "" Else TxtTotal.Text = Format(Val(TxtTotal.Text), "0.00")
    End Sub


End Class
