' Copies the tag number and branch into the FrmQry dialog, shows it modally, and stores the
' MsgReturn value it leaves behind in StrMakerCode.
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

#Region "Fill Non Tag Ids"
    Private Sub FillNonTagIDs()
        StrMakerCode = ""
        ' A blank or whitespace-only tag leaves StrMakerCode empty and never opens the dialog.
        If Trim(TxtTagNo.Text) = "" Then Exit Sub
        MsgReturn = ""
        FrmQry.TxtTagNo.Text = TxtTagNo.Text
        FrmQry.CboBranch.Text = CboBranch.Text
        ' Calls the dialog's tag key handler on the copied tag before showing it.
        FrmQry.TxtTagNo_KeyDown(FrmQry.TxtTagNo, E1)
        FrmQry.ShowDialog()
        StrMakerCode = MsgReturn
    End Sub
#End Region

End Class
