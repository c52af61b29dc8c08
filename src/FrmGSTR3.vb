' GSTR3 (MnuGSTR3), the monthly summary: the outward supplies' taxable amount and tax (as in
' GSTR1), the input tax of the inward supplies (as in GSTR2), and the tax payable, their
' difference.
Public Class FrmGSTR3
    Inherits FrmPeriodReport

    Public Sub New()
        Me.Text = "GSTR3 SUMMARY"
        Dim Sale As String = "from Sales D where isnull(D.de,'')<>'Y' and D.RecIss='I' and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch)"
        Dim Purchase As String = "from DPurchase D where isnull(D.de,'')<>'Y' and D.RecIss='R' and isnull(D.Tax,0)<>0 and D.RDate between @FrDate and @ToDate and (@Branch=0 or D.Branch=@Branch)"
        ReportSql = "select 1 Sno,'OUTWARD SUPPLIES' Particulars,isnull(sum(D.Amount),0) Taxable,isnull(sum(D.Tax),0)/2 CGST,isnull(sum(D.Tax),0)/2 SGST,isnull(sum(D.Tax),0) Tax " & Sale &
            " union all select 2 Sno,'INPUT TAX CREDIT' Particulars,isnull(sum(D.Amount),0) Taxable,isnull(sum(D.Tax),0)/2 CGST,isnull(sum(D.Tax),0)/2 SGST,isnull(sum(D.Tax),0) Tax " & Purchase &
            " union all select 3 Sno,'TAX PAYABLE' Particulars,null Taxable,(select isnull(sum(D.Tax),0) " & Sale & ")/2-(select isnull(sum(D.Tax),0) " & Purchase & ")/2 CGST," &
            "(select isnull(sum(D.Tax),0) " & Sale & ")/2-(select isnull(sum(D.Tax),0) " & Purchase & ")/2 SGST,(select isnull(sum(D.Tax),0) " & Sale & ")-(select isnull(sum(D.Tax),0) " & Purchase & ") Tax order by Sno"
    End Sub
End Class
