' The cash counter detail (MnuCashCounterDetail): each row on a cash account (sub group
' CASH...) of the period, by counter: cash received (I on the cash account) and paid (R).
Public Class FrmCashCounterDetail
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "CASH COUNTER DETAIL"
        ReportSql = "select convert(varchar,D.RDate,103) Dates,D.CashCounterCode Counter,D.BillNo,D.EntryPoint,case when D.RecIss='I' then D.Amount else 0 end Receipt," &
            "case when D.RecIss='R' then D.Amount else 0 end Payment,D.Remarks from Collection D where isnull(D.de,'')<>'Y' and D.RDate between @FrDate and @ToDate" &
            " and D.CusCode in(select CusCode from AcHeadMaster where isnull(de,'')<>'Y' and isnull(AcSubGroup,'') like 'CASH%')" &
            " and (@Branch=0 or D.Branch=@Branch) and (@Filter='0' or D.CashCounterCode=@Filter) order by D.CashCounterCode,D.RDate,D.RefNo"
        FilterName = "COUNTER" : FilterSql = "select CashCounter Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' order by CashCounter"
        TotalCols = {"Receipt", "Payment"} : TotalAt = "BillNo"
    End Sub
End Class
