' The KYC screen's fields, helpers and save button that its code uses, declared as the sibling
' screens declare them (FrmAssembling, FrmProduct, CategoryWisePurchaseReport).
Partial Public Class FrmKYC
    Inherits System.Windows.Forms.Form

    ' The insert being built: the customer's columns and values, and those of one family member.
    Dim StrInsert As String
    Dim PStrColumn As String
    Dim PStrInsert As String
    ' The answer to the save/edit question.
    Dim SkCon As String
    ' The branch of the customer being edited, kept for the member rows written again.
    Dim EdiBranch As Double
    ' The name the customer's photo is saved under.
    Dim PictSavname As String
    ' The camera: saving a frame to a file, and the preview turned off while it is taken and on again.
    Const WM_CAP_SAVEDIB As Integer = WM_CAP_FILE_SAVEDIB
    Const CAPTUREMODE As Integer = 0
    Const PREVIEWMODE As Integer = -1

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call Save()
    End Sub
End Class
