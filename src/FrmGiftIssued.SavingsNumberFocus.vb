' When CboSavNo is entered it is passed to BackColorSk with 1, and when it gets focus an F4
' keystroke opens its drop-down list.
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class FrmGiftIssued
    Inherits System.Windows.Forms.Form

    Private Sub CboSavNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboSavNo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSavNo.GotFocus
        SendKeys.Send("{f4}")
    End Sub

End Class
