' More of FrmWornOutInWard: the designer header (attribute,
' component list, Dispose), the fields its print and posting code uses (as FrmOrderDelivery,
' whose receipt print it shares, declares them), the focus colour helper and the View button.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim StrColumn As String = "", StrInsert As String = ""
    Dim DataFind As Boolean, EntMode As Integer, DateSessionDate As Date, r As Integer = 0
    Dim MultyPrint As Boolean, PrintProductSummary As Boolean
    Dim BillRem As String = "", PrintHead As String = "", SRRef As String = ""
    Dim Exchange As Boolean, LazerPrint As Boolean, Pur As Boolean, PURCHASE As Boolean, SR As Boolean
    Dim PurchaseP As Boolean, SalesP As Boolean
    Dim PrintCollection As Boolean, PrintPurchase As Boolean, PrintSales As Boolean, PrintSalesAmount As Boolean
    Dim PrnAmount As Double, PrnDiscount As Double, PrnGRate As Double, PrnPAmount As Double
    Dim PrnPGrsWt As Double, PrnPLessWt As Double, PrnPNetWt As Double, PrnPQty As Double
    Dim PrnPTax As Double, PrnPTotal As Double, PrnPurDisc As Double, PrnRefNo As Double
    Dim PrnRndOff As Double, PrnSalDisc As Double, PrnSGrsWt As Double, PrnSLessWt As Double
    Dim PrnSNetWt As Double, PrnSQty As Double, PrnSRate As Double, PrnTax As Double, PrnTotal As Double
    Dim PrnBillDate As String = "", PrnBillNo As String = "", PrnBillType As String = "", PrnYearControl As String = ""
    Dim RollNo As Integer = 0, PRollNo As Integer = 0, StartLine As Integer = 0
    Dim PTaxPer As Double, TotPurchaseAmount As Double, TotSalesAmount As Double

    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    ' View: the inward report for the dates and options on screen.
    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call SplReport()
    End Sub
    ' Entering a field colours it and leaving clears it, as the screen's other fields do.
    Private Sub FocusColour(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter, CboPCounter.Enter, CboProName.Enter, CboSize.Enter, CboSubProName.Enter, TxtBalPcs.Enter, TxtWasgm.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub FocusColourOff(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave, TxtPcs.Leave, TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
