' Sales tax wise (MnuSalesTaxWise): the period's sales (Sales, RecIss I) rate by rate: bills,
' pieces, weight, taxable amount, tax and total.
Public Class FrmSalesReportsT
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "SALES TAX WISE"
        ReportSql = "select cast(isnull(D.TaxPer,0) as varchar(20)) TaxPer,count(distinct D.BillNo) Bills,sum(isnull(D.Pieces,0)) Pieces,sum(isnull(D.Weight,0)) Weight," &
            "sum(isnull(D.Amount,0)) Taxable,sum(isnull(D.Tax,0)) Tax,sum(isnull(D.Amount,0)+isnull(D.Tax,0)) Total from Sales D where isnull(D.de,'')<>'Y' and D.RecIss='I'" &
            " and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch) group by isnull(D.TaxPer,0) order by isnull(D.TaxPer,0)"
        TotalCols = {"Bills", "Pieces", "Weight", "Taxable", "Tax", "Total"} : TotalAt = "TaxPer"
    End Sub
End Class
