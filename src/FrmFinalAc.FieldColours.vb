' Colours a form control's background so that the field being entered stands out from the rest.
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            ' Any pattern other than 1, including 2, gives white.
            Str.backcolor = Color.White
        End If
    End Sub
End Class
