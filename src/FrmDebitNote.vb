' Debit note to a party (MnuDebitNote): the party debited and the lines' ledgers (charges,
' interest) credited, with the party's OutStanding row (I, Flag DN) that adds to what it owes.
Public Class FrmDebitNote
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "DEBIT NOTE"
        Types = {"DEBIT NOTE"} : Entries = {"DEBIT NOTE"} : Prefixes = {"DBN"}
        Reverses = {False} : OutRecIss = {"I"} : Flag = "DN" : OutFlag = "DN"
        AccountSql = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' order by CusName"
        LblAccount.Text = "PARTY"
    End Sub
End Class
