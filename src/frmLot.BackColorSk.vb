' Colours a control's background for the Enter and Leave handlers (1 Aqua, 2 Transparent, anything
' else White), and holds DateValid, which the timer checks, and Productfilter, which is added to
' the product query.
Partial Class frmLot
    Inherits System.Windows.Forms.Form

    Dim DateValid As Boolean
    Dim Productfilter As String = ""

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
