' Cash receipts and payments (MnuCashReceiptsPayments): a cash account against ledgers. A
' receipt debits the cash and credits the lines; a payment turns the sides round. Payments go
' in as entry point PAYMENTS, which the payment report (FrmPaymentReport) reads.
Public Class FrmReceipts
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "CASH RECEIPTS PAYMENTS"
        Types = {"RECEIPT", "PAYMENT"} : Entries = {"RECEIPTS", "PAYMENTS"} : Prefixes = {"CRE", "CPA"}
        Reverses = {False, True} : OutRecIss = {"", ""} : Flag = "CA"
        AccountSql = Heads("ISNULL(AcSubGroup,'') like 'CASH%'")
    End Sub
End Class
