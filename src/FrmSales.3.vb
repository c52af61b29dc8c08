Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form
End Class
