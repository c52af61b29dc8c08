' The day book (MnuDayBook): every voucher and bill row of Collection in the period, account by
' account, issues (I) as debit and receipts (R) as credit, in the order they were saved.
Public Class frmCashBook
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "DAY BOOK"
        ReportSql = "select convert(varchar,D.RDate,103) Dates,D.BillNo,D.EntryPoint,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.CusCode) Account," &
            "case when D.RecIss='I' then D.Amount else 0 end Debit,case when D.RecIss='R' then D.Amount else 0 end Credit,D.Remarks from Collection D" &
            " where isnull(D.de,'')<>'Y' and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch) order by D.RDate,D.RefNo,D.BillNo,D.IntLine"
        TotalCols = {"Debit", "Credit"} : TotalAt = "Account"
    End Sub
End Class
