' GSTR1 (MnuGSTR1), the outward supplies: the period's sales bills (Sales, RecIss I) rate by
' rate, with the party and its GST number, the taxable amount and the tax, half central and
' half state.
Public Class FrmGSTR1
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "GSTR1 OUTWARD SUPPLIES"
        ReportSql = "select convert(varchar,X.RDate,103) Dates,X.BillNo,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=X.TCusCode) Party," &
            "(select top 1 GstNos from " & MAINDB & ".Dbo.Customer where CusCode=X.TCusCode) GSTIN,X.TaxPer,X.Taxable,X.Tax/2 CGST,X.Tax/2 SGST,X.Tax,X.Taxable+X.Tax Total from (" &
            "select D.RDate,D.BillNo,D.TCusCode,isnull(D.TaxPer,0) TaxPer,sum(isnull(D.Amount,0)) Taxable,sum(isnull(D.Tax,0)) Tax from Sales D where isnull(D.de,'')<>'Y' and D.RecIss='I'" &
            " and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch) group by D.RDate,D.BillNo,D.TCusCode,isnull(D.TaxPer,0)) X order by X.RDate,X.BillNo"
        TotalCols = {"Taxable", "CGST", "SGST", "Tax", "Total"} : TotalAt = "Party"
    End Sub
End Class
