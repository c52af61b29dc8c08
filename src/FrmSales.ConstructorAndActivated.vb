' Part of the sales form: it declares per-instance fields for tax, discount, cash-denomination,
' print and estimate settings, all starting empty, zero or False. Construction opens the form as a
' child window of MainForm. Each activation resets the form to a fixed size before calling
' VisibleSep.
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A Visual Basic upper bound of 5 gives each of these arrays six slots, indices 0 through 5.
    ''' </summary>
    Dim TaxArray(5) As String
    Dim TaxArrayP(5) As String

    'Cash Denomination
    Dim CashDenominationStr As String = ""
    Dim TaxArraySPer(5) As String, TaxArraySAmt(5) As String, TaxArraySTax(5) As String
    Dim TaxArrayPPer(5) As String, TaxArrayPAmt(5) As String, TaxArrayPTax(5) As String
    Dim CashReceivedLimit As Double = 0
    'Cash Denomination
    Dim PTaxPer As Double = 0
    Dim PrnSalDisc As Double = 0
    Dim PrnPurDisc As Double = 0
    Dim Messages As String = ""
    Dim PrintHead As String = ""
    Dim StrCompanyPrefix As String = "" 'Variable used for Storing the CompanyPrefix 
    Dim StrEstimate As String = "" 'Variable used for Storing the Estimate
    Dim StrEstServer As String = ""
    Dim StrEstTranDB As String = ""
    Dim BillRem As String = ""
    Dim SalesManCodeGrid As String = ""

    Dim RollNo As Integer = 0
    Dim PRollNo As Integer = 0
    Dim SubProductWiseWastage As Boolean = False
    Dim CashDenominationAllowYN As Boolean = False
    Dim Methods As String = ""
    Dim r As Integer = 0
    Dim FormStarted As Boolean = False
    ''' <summary>
    ''' MdiParent is set before the form is shown, so it opens inside MainForm, and MainForm.Show
    ''' makes that parent visible.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
    ''' <summary>
    ''' This runs on every activation, so a user's resize or maximize is undone whenever the form
    ''' regains focus.
    ''' </summary>
    Private Sub FrmSales_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()

    End Sub
    ''' <summary>
    ''' The builder, adapter and table are created with each form instance and last as long as it
    ''' does.
    ''' </summary>
    Private WithEvents cmd1 As New SqlClient.SqlCommandBuilder
    Private WithEvents ada1 As New SqlClient.SqlDataAdapter
    Private WithEvents rsc As New DataTable

End Class
