' Deleting a selected row renumbers the remaining rows and calls calc, which sums the third column
' of every row into TxtTotal, shown with two decimals.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

#Region "GRID KEY DOWN"
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim i As Integer = 0
        With LstAdd
            If e.KeyCode = Keys.Delete And .Items.Count > 0 And .SelectedItems.Count > 0 Then

                .SelectedItems(0).Remove()
                ' Renumbers rows 1 to n so the first column stays sequential after a removal.
                For i = 1 To .Items.Count
                    .Items(i - 1).Text = CStr(i)
                Next i
                calc()
            End If
        End With
    End Sub
    Private Sub calc()
        Dim i As Integer = 0
        TxtTotal.Text = ""
        With LstAdd
            For i = 0 To .Items.Count - 1
                TxtTotal.Text = Val(TxtTotal.Text) + Val(.Items(i).SubItems(2).Text)
            Next
        End With
        ' A zero sum equals Nothing here, so the box is left blank; rows of 10 and 5.5 give
        ' "15.50".
        If Val(TxtTotal.Text) = Nothing Then
            TxtTotal.Text = ""
            Exit Sub
        Else : TxtTotal.Text = Format((Val(TxtTotal.Text)), "0.00")
        End If
    End Sub
#End Region
End Class
