Imports System.Data.SqlClient
' The GST journal (MnuGSTJournal): a journal whose lines may carry a GST rate; the tax goes in
' as a line of its own on the first account head of sub group DUTIES AND TAXES. As in the
' journal, CREDIT debits the lines and credits the account, DEBIT the other way round.
Public Class FrmJournalGST
    Inherits FrmVoucher

    Public Sub New()
        Me.Text = "GST JOURNAL"
        Types = {"CREDIT", "DEBIT"} : Entries = {"GST JOURNAL", "GST JOURNAL"} : Prefixes = {"GJO", "GJO"}
        Reverses = {True, False} : OutRecIss = {"", ""} : Flag = "GJ"
        AccountSql = Heads("")
        Using Con As New SqlConnection(TranStr)
            Con.Open()
            TaxAccount = Val(New SqlCommand("select top 1 CusCode from AcHeadMaster where isnull(de,'')<>'Y' and AcSubGroup='DUTIES AND TAXES' order by CusCode", Con).ExecuteScalar() & "")
        End Using
    End Sub
End Class
