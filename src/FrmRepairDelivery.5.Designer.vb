Partial Class FrmRepairDelivery
    Inherits System.Windows.Forms.Form

End Class
