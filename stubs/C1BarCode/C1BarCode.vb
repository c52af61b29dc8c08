' Plain stand-in for ComponentOne's C1.Win.C1BarCode.C1BarCode control (a barcode renderer no
' registry serves). Its one use is a hidden control on frmSavNewSavings, whose designer sets
' BarHeight and the ordinary Control properties; nothing draws or reads it.

Namespace C1.Win.C1BarCode
    Public Class C1BarCode
        Inherits System.Windows.Forms.Control

        ''' <summary>Height of the bars in pixels.</summary>
        Public Property BarHeight As Integer
    End Class
End Namespace
