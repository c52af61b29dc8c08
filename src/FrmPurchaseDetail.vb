' Declares the Windows Forms half of a form: its child controls, its disposal logic and the
' form-level state shared by the rest of the class. The controls include date pickers, combo
' boxes, check boxes, three C1FlexGrid grids, buttons, a picture box, a print document and print
' and file dialogs. Below them sit counters, running totals, codes, flags and two SQL transaction
' slots. Each of these holds its default value until another part of the class assigns it.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPurchaseDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed when releasing the component
        ' container throws.
        Try
            ' A disposing value of True means Dispose was called from code rather than from the
            ' finalizer, so managed components may be released. The container can be Nothing when
            ' the form has no components that need it, hence the null check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call frees the window handle and the child controls, so it must run on both
            ' paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods elsewhere in the class attach to these controls' events through
    ''' Handles clauses. As Friend, they can also be reached from other code in the same assembly.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdView As System.Windows.Forms.Button
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ChkAmount As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents ChkDayBreakUp As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLessWt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNetWt As System.Windows.Forms.CheckBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' CboBranch is typed as a ListView, not a ComboBox, so it exposes items and selection the
    ''' ListView way.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboCashCounterEntry As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents TxtBillNo As System.Windows.Forms.TextBox
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboToBranch As System.Windows.Forms.ComboBox
    Friend WithEvents SKPrintB As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents MsfSales As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Class-level Dim fields are private to the form and keep their values for the form's
    ''' lifetime, across every event handler.
    ''' </summary>
    Dim IntLineSet As Integer
    Dim TaxBreakUpPrint As Boolean
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    Dim ViewShowTF As Boolean
    Dim PrintProductSummary As Boolean
    Dim PrnBranch As String
    Dim PrnHead As String
    Dim GSTNo As String
    Dim CollectionTable As String
    Dim TotAmountP As Double
    Dim TotPiecesP As Double
    Dim AmountP As Double
    Dim TaxP As Double
    Dim TotAmountB As Double
    Dim TotPiecesB As Double
    Dim AmountB As Double
    Dim TaxB As Double
    Dim TotQty As Double
    Dim TotWt As Double
    Dim TotMc As Double
    Dim TotPureWt As Double
    Dim TotAmountPB As Double
    Dim TotPiecesPB As Double
    Dim AmountPB As Double
    Dim TaxPB As Double
    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer
    Dim StockBranch As Integer
    Dim EBranch As Integer
    Dim CurViewRow As Integer
    ''' <summary>
    ''' StrProjectCode and StrAgainstCode are typed Double despite their prefix, so they hold
    ''' numbers, not text.
    ''' </summary>
    Dim StrProjectCode As Double
    Dim StrAgainstCode As Double
    Dim OutStAmt As Double
    Dim StoneLine As Integer
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    Dim EntMode As Integer
    Dim ERefno As Double
    Dim ELotNo As Double
    ''' <summary>
    ''' ERecIssNo is the only Long among these numeric fields.
    ''' </summary>
    Dim ERecIssNo As Long
    Dim EYearControl As String
    Dim ENode_Id As String
    Dim EBillNo As String
    Dim MetalType As String
    Dim DateSessionDate As Date
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim PrintName As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Both transaction fields start as Nothing. Any use must follow an assignment, or a
    ''' NullReferenceException results.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer

    ''' <summary>
    ''' Unlike the other state fields, g is Public, so code outside the form can read or change it.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    ''' <summary>
    ''' In a multi-variable Dim, each name takes the type given after it. All four on this line and
    ''' the next are Double and start at 0.
    ''' </summary>
    Dim CAmt As Double, CWt As Double, CTotAmt As Double, CTotWt As Double
    Dim DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    ''' <summary>
    ''' These permission flags default to False until something sets them.
    ''' </summary>
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean

End Class
