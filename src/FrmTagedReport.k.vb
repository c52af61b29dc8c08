Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ' The entry mode the screen sets before it reads its rows (1 = view), as the sibling screens keep it.
    Dim EntMode As Integer
End Class
