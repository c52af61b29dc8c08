' Bank receipts and payments (MnuBankReceiptsPayments): a bank account against ledgers, with
' the cheque of each line; the same entry points as the cash vouchers (FrmReceipts).
Public Class FrmPayments
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "BANK RECEIPTS PAYMENTS"
        Types = {"RECEIPT", "PAYMENT"} : Entries = {"RECEIPTS", "PAYMENTS"} : Prefixes = {"BRE", "BPA"}
        Reverses = {False, True} : OutRecIss = {"", ""} : Flag = "BK"
        AccountSql = Heads("ISNULL(AcSubGroup,'') like 'BANK%'")
    End Sub
End Class
