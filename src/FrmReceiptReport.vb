' The receipt report (MnuReceiptReport): the lines of the receipt vouchers (cash and bank
' receipts, advances, outstanding general) of the period, by cash counter, as the payment
' report (FrmPaymentReport) lists the payments.
Public Class FrmReceiptReport
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "RECEIPT REPORT"
        ReportSql = "select convert(varchar,D.RDate,103) Dates,D.BillNo,D.EntryPoint,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Account," &
            "(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.TCusCode) Party,D.Amount,D.Remarks from Collection D" &
            " where isnull(D.de,'')<>'Y' and D.EntryPoint in('RECEIPTS','ADVANCE','OutStandingGeneral') and isnull(D.IntLine,0)<>9999 and D.RDate between @FrDate and @ToDate" &
            " and (@Branch=0 or D.Branch=@Branch) and (@Filter='0' or D.CashCounterCode=@Filter) order by D.RDate,D.RefNo,D.IntLine"
        FilterName = "COUNTER" : FilterSql = "select CashCounter Name,CashCounterCode Code from CashCounter where isnull(Active,'')<>'N' order by CashCounter"
        TotalCols = {"Amount"} : TotalAt = "Account"
    End Sub
End Class
