Partial Class FrmEstimate
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
End Class
