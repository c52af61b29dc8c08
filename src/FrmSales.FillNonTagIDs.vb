' Sends the tag number and branch to the FrmQry dialog, runs its lookup, and keeps the MsgReturn
' it leaves in StrMakerCode.
Imports System.Data.SqlClient
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

#Region " reusable code snipet for button Fill with ID events for Tagging on Purchase and Sales Screens "

#End Region

    Private Sub FillNonTagIDs()
        StrMakerCode = ""
        If Trim(TxtTagNo.Text) = "" Then Exit Sub
        ' Reset so a value left by an earlier call is never returned.
        MsgReturn = ""
        FrmQry.TxtTagNo.Text = TxtTagNo.Text
        FrmQry.CboBranch.Text = CboBranch.Text
        FrmQry.TxtTagNo_KeyDown(FrmQry.TxtTagNo, E1)
        FrmQry.ShowDialog()
        StrMakerCode = MsgReturn
    End Sub
End Class
