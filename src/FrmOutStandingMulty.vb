' Outstanding general (MnuOutstandingGeneral): cash or bank received from several parties at
' once against their pending bills; each line credits its ledger and writes the party's
' OutStanding row (R) on the bill. Entry point OutStandingGeneral, as the payment report reads it.
Public Class FrmOutStandingMulty
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "OUTSTANDING GENERAL"
        Types = {"RECEIPT"} : Entries = {"OutStandingGeneral"} : Prefixes = {"OSG"}
        Reverses = {False} : OutRecIss = {"R"} : Flag = "OG"
        AccountSql = Heads("ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'BANK%'")
        PartyLines = True : BillLines = True
    End Sub
End Class
