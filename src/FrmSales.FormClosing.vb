' Restores the main form when the sales form closes and, if ReturnSet4 names a return screen,
' reopens it through the main form's menu handler. Before closing, it asks for confirmation in
' modify mode, or in new mode when any estimate amount is non-zero; answering No cancels the
' close.
Imports System
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub FrmSales_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
        ' Each match clears ReturnSet4 so later closes don't reopen that screen; any other value,
        ' including empty, opens nothing.
        If ReturnSet4 = "CUSTOMER DETAILS" Then
            MainForm.MnuCustomerDetail_Click(MainForm.MnuCustomerDetail, SKClick)
            ReturnSet4 = ""
            Exit Sub
        End If
        If ReturnSet4 = "CUSTOMER TURN OVER DETAILS" Then
            MainForm.MnuCustomerTurnOverDetail_Click(MainForm.MnuCustomerTurnOverDetail, SKClick)
            ReturnSet4 = ""
            Exit Sub
        End If
        If ReturnSet4 = "SAVCLOSEDREP" Then
            MainForm.MnuSavingsClosed_Click(MainForm.MnuSavingsClosed, SKClick)
            ReturnSet4 = ""
            Exit Sub
        End If
    End Sub

    Private Sub FrmSales_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Ret As String
        If RadioModify.Checked = True Then
Ka:         Ret = MsgBox("Do You Want Close With Out Changes?", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "LANVALIO Warning...")
            ' No is the default button, and new mode reaches this same prompt through GoTo Ka.
            If Ret = MsgBoxResult.No Then e.Cancel = True : Exit Sub
        ElseIf RadioNew.Checked = True Then
            ' Val gives 0 for blank text, so an untouched new entry closes without asking, while
            ' "12.5" in any one box triggers the prompt.
            If Val(TxtEstSAmount.Text) <> 0 Or Val(TxtEstSRAmount.Text) <> 0 Or Val(TxtEstPAmount.Text) <> 0 Then
                GoTo Ka
            End If
        End If

    End Sub
End Class
