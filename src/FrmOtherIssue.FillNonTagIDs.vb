' Gets a maker code for the entered tag by filling the query dialog, showing it modally, then
' reading the shared MsgReturn.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub FillNonTagIDs()
        StrMakerCode = ""
        If Trim(TxtTagNo.Text) = "" Then Exit Sub
        ' Cleared so that a value left over from an earlier lookup is not taken as this result.
        MsgReturn = ""
        With FrmQry
            .TxtTagNo.Text = TxtTagNo.Text
            .CboBranch.Text = CboBranch.Text
            .TxtTagNo_KeyDown(.TxtTagNo, E1)
            .ShowDialog()
            StrMakerCode = MsgReturn
        End With
    End Sub
End Class
