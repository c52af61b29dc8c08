Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ' The receipt print (RecPrint) keeps its bill, its parts and their totals here, as the sales
    ' print of FrmOrderDelivery does.
    Dim CompanyCode As String
    Dim BillRem As String = ""
    Dim PrintHead As String = ""
    Private PurchaseP, SalesP, SR, Exchange, Pur, PURCHASE As Boolean
    Private LazerPrint, MultyPrint As Boolean
    Private PrintSales, PrintPurchase, PrintCollection, PrintSalesAmount As Boolean
    Private PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnRndOff, TotSalesAmount, TotPurchaseAmount As Double
    Private PrnPAmount, PrnPTax, PrnPTotal, PrnPGrsWt, PrnPLessWt, PrnPNetWt, PrnPQty As Double
    Private PrnSGrsWt, PrnSLessWt, PrnSNetWt, PrnSQty, PrnSRate, PrnGRate As Double
    Dim PrnPurDisc As Double = 0, PrnSalDisc As Double = 0, PTaxPer As Double = 0
    Private PrnRefNo As Double
    Private PrnBillNo, PrnBillDate, PrnBillType, PrnYearControl As String
    Dim RollNo As Integer = 0, PRollNo As Integer = 0
    Private StartLine As Integer
    Private SRRef As String

    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' The party is filled by the view from the branches' account head. Enter on it, or Escape on
    ''' the summary, audits the viewed receipt, as the party's Enter saves the outstanding
    ''' transfer's receipt.
    ''' </summary>
    Private Sub CmbPartyP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbPartyP.KeyDown
        If e.KeyCode = Keys.Enter Then AuditSave()
    End Sub

    ''' <summary>Exit only minimizes the screen, as the inward and outward reports do.</summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
