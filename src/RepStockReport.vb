' RepStockReport: the stock report viewer that FrmPurSalesCompareReport and FrmLotCompare open.
' The callers build the work table and set StockFilter and ReportOrder (module conset), then call
' CmdReport_Click; the report lists that work table's rows in the order given.
Imports System.Data.SqlClient
Partial Public Class RepStockReport
    Inherits System.Windows.Forms.Form

    Public Sub CmdReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        Dim Table As String
        Select Case Trim(StockFilter)
            Case "VENDORWISEPURSALCOMPARE"
                ' Purchase and sales per supplier (maker), built into SKSalPurComp by the caller.
                Table = "SKSalPurComp"
            Case Else
                Exit Sub
        End Select
        Dim Dt As New DataTable
        Dim Da As New SqlDataAdapter("select VendorName,Maker,PurQty,SalQty,PurAmount,SalAmount from " & Table & " " & ReportOrder, TranCon)
        Da.Fill(Dt)
        Msf.DataSource = Dt
    End Sub

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
End Class
