' Advance received from a customer (MnuAdvance): cash or bank debited, the advance account
' (ParamControl ADVANCECODE) credited, and the customer's OutStanding row of Flag AD, which the
' outstanding screens list as an advance.
Public Class FrmAdvanceReceipt
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "ADVANCE RECEIPT"
        Types = {"RECEIPT"} : Entries = {"ADVANCE"} : Prefixes = {"ADV"}
        Reverses = {False} : OutRecIss = {"R"} : Flag = "AD" : OutFlag = "AD"
        AccountSql = Heads("ISNULL(AcSubGroup,'') like 'CASH%' or ISNULL(AcSubGroup,'') like 'BANK%'")
        LedgerSql = "Select CusName Name,CusCode Code From Customer where CusCode=(select ParamLong from ParamControl where ParamCode='ADVANCECODE')"
        PartyLines = True
    End Sub
End Class
