' The HSN summary (MnuHSNSummary): the period's sales by HSN code (the short name of the item's
' product, 7113 when blank, as the sales bill prints it): pieces, weight, taxable amount and
' the tax, half central and half state.
Public Class FrmHSNSummary
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "HSN SUMMARY"
        ReportSql = "select X.HSN,sum(X.Pieces) Pieces,sum(X.Weight) Weight,sum(X.Amount) Taxable,sum(X.Tax)/2 CGST,sum(X.Tax)/2 SGST,sum(X.Tax) Tax,sum(X.Amount+X.Tax) Total from (" &
            "select isnull(nullif((select top 1 ShName from " & MAINDB & ".Dbo.Product where ProCode=(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)),''),'7113') HSN," &
            "isnull(D.Pieces,0) Pieces,isnull(D.Weight,0) Weight,isnull(D.Amount,0) Amount,isnull(D.Tax,0) Tax from Sales D where isnull(D.de,'')<>'Y' and D.RecIss='I'" &
            " and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch)) X group by X.HSN order by X.HSN"
        TotalCols = {"Pieces", "Weight", "Taxable", "CGST", "SGST", "Tax", "Total"} : TotalAt = "HSN"
    End Sub
End Class
