' The cash counter transactions (MnuCashDenomination): the cash received and paid at each
' counter in the period, kind by kind (entry point), with the balance of each.
Public Class FrmCashCounterTransactions
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "CASH COUNTER TRANSACTIONS"
        ReportSql = "select D.CashCounterCode Counter,D.EntryPoint,count(*) Entries,sum(case when D.RecIss='I' then D.Amount else 0 end) Receipt," &
            "sum(case when D.RecIss='R' then D.Amount else 0 end) Payment,sum(case when D.RecIss='I' then D.Amount else -D.Amount end) Balance from Collection D" &
            " where isnull(D.de,'')<>'Y' and D.RDate between @FrDate and @ToDate and D.CusCode in(select CusCode from AcHeadMaster where isnull(de,'')<>'Y' and isnull(AcSubGroup,'') like 'CASH%')" &
            " and (@Branch=0 or D.Branch=@Branch) and (@Filter='0' or D.CashCounterCode=@Filter) group by D.CashCounterCode,D.EntryPoint order by D.CashCounterCode,D.EntryPoint"
        FilterName = "COUNTER" : FilterSql = "select CashCounter Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' order by CashCounter"
        TotalCols = {"Entries", "Receipt", "Payment", "Balance"} : TotalAt = "EntryPoint"
    End Sub
End Class
