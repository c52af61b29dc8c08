Imports System.Data.SqlClient

' The control events of the screen: the handlers of its sibling screens
' where they have one for the same control, else the focus colours, Enter to the next field and
' the figures' key filter that its other fields have.
Partial Class FrmPurchaseDetail


    ''' <summary>The purchase list (MsfSales) on the printer, under the copy's heading (PrnHead).</summary>
    Private Sub SKPrintB_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrintB.PrintPage
        PrintGridPage(e, MsfSales, PrnHead, PrintedLine)
    End Sub
End Class
