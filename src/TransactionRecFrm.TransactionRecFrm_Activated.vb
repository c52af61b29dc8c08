' Each activation turns on KeyPreview, so the form receives key events before its focused control
' does.
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdClear As System.Windows.Forms.Button

    Private Sub TransactionRecFrm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.KeyPreview = True
    End Sub
End Class
