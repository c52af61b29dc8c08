' Lets the user pick tag IDs in a bulk barcode dialog and feed each selected one into the current
' MsfSA row, and runs a find panel whose combo writes its choice back into the grid. FillTagIDs
' sets each tag in columns 78 and 1, then replays TxtTagNo's key handler for it. The find combo
' sets or clears FindResult, hides PanelFind, and touches the grid only when SalesManCodeGrid is
' "SALES".
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub FillTagIDs()
        Dim i As Integer
        Dim J As C1.Win.C1FlexGrid.C1FlexGrid
        If MsgBox("Are You Show Barcode", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "R.Mohan") = vbNo Then Exit Sub
        FrmBarcodeBulk.ShowDialog()
        MsfTagedShow = MainForm.MsfTaged
        J = MsfTagedShow
        For i = 1 To J.Rows.Count - 1
            ' Only rows marked "Y" in Sele count, ignoring case and spaces; the loop starts at 1,
            ' skipping row 0.
            If UCase(Trim(J(i, "Sele") & "")) = "Y" Then
                TxtTagNo.Text = Trim(J(i, "TagID") & "")

                MsfSA(MsfSA.Row, 78) = TxtTagNo.Text
                MsfSA(MsfSA.Row, 1) = TxtTagNo.Text

                ' Each tag is processed in grid order through the same handler.
                TxtTagNo_KeyDown(TxtTagNo, conset.E1)

            End If
        Next i
        J = Nothing
    End Sub
    Private Sub CboFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboFind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboFind.KeyDown
        If e.KeyCode = Keys.Escape Then
            FindResult = ""
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            FindResult = CboFind.Text
            PanelFind.Visible = False
            If SalesManCodeGrid = "SALES" Then
                ' Keeps the text after the first backtick, e.g. "Ravi`S01" gives "S01"; without a
                ' backtick InStr returns 0, so the whole text is kept.
                MsfSA(MsfSA.Row, MsfSA.Col) = Trim(Mid(CboFind.Text, InStr(CboFind.Text, "`") + 1))
                MsfSA.Row = MsfSA.Row
                MsfSA.Col = MsfSA.Col
                MsfSA.Focus()
            End If

        End If
    End Sub

    Private Sub CboFind_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboFind.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress
        ' Marking every key press handled stops typed characters from reaching the box.
        e.Handled = True
    End Sub
End Class
