' Outstanding payment (MnuOutstandingPayment): cash or bank paid to parties against their
' pending bills; each line debits its ledger and writes the party's OutStanding row (I) on
' the bill it pays.
Public Class FrmOutStandingPayment
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "OUTSTANDING PAYMENT"
        Types = {"PAYMENT"} : Entries = {"OutStandingPayment"} : Prefixes = {"OSP"}
        Reverses = {True} : OutRecIss = {"I"} : Flag = "OP"
        AccountSql = Heads("ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'BANK%'")
        PartyLines = True : BillLines = True
    End Sub
End Class
