' Credit note to a party (MnuCreditNote): the lines' ledgers (returns, discounts) debited and
' the party credited, with the party's OutStanding row (R, Flag CN) that lessens what it owes.
Public Class FrmCreditNote
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "CREDIT NOTE"
        Types = {"CREDIT NOTE"} : Entries = {"CREDIT NOTE"} : Prefixes = {"CRN"}
        Reverses = {True} : OutRecIss = {"R"} : Flag = "CN" : OutFlag = "CN"
        AccountSql = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' order by CusName"
        LblAccount.Text = "PARTY"
    End Sub
End Class
