Partial Public Class FrmStockOutWardReport
    Inherits System.Windows.Forms.Form

    ' The print routine's state (bill head, flags of what the bill holds, its totals and line
    ' counters), as the sales and delivery screens keep it.
    Private BillRem, PrintHead, SRRef As String
    Private PrintSales, PrintPurchase, PrintCollection, PrintSalesAmount, MultyPrint, LazerPrint As Boolean
    Private SALES, PURCHASE, PurchaseP, SalesP, SR, Exchange, Pur As Boolean
    Private PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnRndOff, TotSalesAmount, TotPurchaseAmount As Double
    Private PrnGRate, PrnSRate, PrnSGrsWt, PrnSNetWt, PrnSLessWt, PrnSQty As Double
    Private PrnPGrsWt, PrnPNetWt, PrnPLessWt, PrnPQty, PrnPAmount, PrnPTax, PrnPTotal As Double
    Private PrnRefNo, PTaxPer, PrnSalDisc, PrnPurDisc As Double
    Private PrnBillNo, PrnBillType, PrnYearControl, PrnBillDate As String
    Private StartLine, RollNo, PRollNo As Integer

    ' The entry colour of the focused control, as the other screens set it.
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ' View builds the report of the period into the grid.
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        SplReport()
    End Sub

    ' The screen opens inside the main window, as the other stock reports do.
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
End Class
