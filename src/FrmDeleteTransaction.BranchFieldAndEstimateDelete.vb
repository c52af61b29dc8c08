Imports System.Data.SqlClient
' More handlers of the screen's controls, as its sibling screens handle the same controls.
Partial Public Class FrmDeleteTransaction
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
            DtpBillDate.Focus()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub Field_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpBillDate.KeyDown
        If e.KeyCode = Keys.Enter Then Me.SelectNextControl(sender, True, True, True, True)
    End Sub
    ' The entry colour of the focused control, as the other screens set it.
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    ' The estimate database's part of the year-end posting: its non-tagged stock and stones of the
    ' branch up to the date netted as Delete on the grid nets the transaction database's, then the
    ' counts shown again.
    Private Sub CmdEstimateDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdEstimateDel.Click
        If Val(SKPickCode(CboBranch.Text)) <= 0 Then MsgBox("Invalid Branch") : Exit Sub
        If MsgBox("Are You confirm UpDate", MsgBoxStyle.YesNo, "R.Anand") <> MsgBoxResult.Yes Then Exit Sub
        FillView()
        If NonTagedPosting(StrEstimate) And NonTagedStonePosting(StrEstimate) Then MsgBox("UpDate Over") Else MsgBox("UpDate Failed")
        FillView()
    End Sub
End Class
