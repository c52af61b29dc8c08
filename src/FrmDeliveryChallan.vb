' Declares the FrmDeliveryChallan form's controls and the private state its code works with. The
' controls are entry text boxes and combo boxes, two C1FlexGrid grids, lot radio buttons, totals
' boxes and command buttons. The state covers running totals, print line counters, tax and code
' values, and two SQL transactions. The imports let short type names such as SqlTransaction
' resolve. Every state field is an instance field holding its type's default until assigned.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.IO.Ports

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDeliveryChallan
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly. WithEvents lets
    ''' methods declared with Handles subscribe to its events, and assigning a new control to the
    ''' field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents CboStProcode As System.Windows.Forms.ComboBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtHallMark As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CboRecIss As System.Windows.Forms.ComboBox
    Friend WithEvents CboTrantype As System.Windows.Forms.ComboBox
    Friend WithEvents cmbParty1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOthRemarks As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents cmdMain As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtBalamount As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtBalWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtOpWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtCurRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtCalcAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotCAmount As System.Windows.Forms.TextBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents TxtTotStnPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label156 As System.Windows.Forms.Label
    Friend WithEvents TxtTotDiaWtGm As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The full C1.Win.C1FlexGrid namespace is written out, so this grid and MsfPurchaseDetails
    ''' need no Imports line.
    ''' </summary>
    Friend WithEvents MsfTaged As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtLotTotAmountSele As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents TxtLotTotAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents TxtLotTotWeightSele As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents TxtLotTotPcsSele As System.Windows.Forms.TextBox
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents TxtLotTotWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents TxtLotTotPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents MsfPurchaseDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTagNoLot As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    ''' <summary>
    ''' If these three radio buttons share one parent container and keep AutoCheck on, checking one
    ''' clears the other two.
    ''' </summary>
    Friend WithEvents RadioWOFixLot As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFixLot As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllLot As System.Windows.Forms.RadioButton
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOpe As System.Windows.Forms.CheckBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents TxtOWt As System.Windows.Forms.TextBox
    Friend WithEvents ChkOWt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEntrypoint As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' IntLineSet starts at 0, the String fields start as Nothing and the Boolean flags start as
    ''' False until code assigns them.
    ''' </summary>
    Private IntLineSet As Integer
    Private Productfilter As String
    Private ProductfilterD As String
    Private TaxBreakUpPrint As Boolean
    Private IGST As Boolean
    Private DeliveryChallon As Boolean
    Private WValue As Boolean
    ''' <summary>
    ''' TaxArray is Nothing until it is created or ReDim'd, so reading an element before then raises
    ''' NullReferenceException.
    ''' </summary>
    Private TaxArray() As String
    Private PrnBranch As String
    Private PrnHead As String
    Private GSTNo As String
    Private CollectionTable As String
    Private StrEstimate As String
    Private ERDate As String
    ''' <summary>
    ''' Dim at class level declares a Private field, so these running totals have the same access as
    ''' the Private fields around them; all start at 0.
    ''' </summary>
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
    ''' <summary>
    ''' R and the three print line counters are Integer, which caps them at 2,147,483,647, and each
    ''' starts at 0.
    ''' </summary>
    Private R As Integer
    Private PrnLine As Integer
    Private PrintedLine As Integer
    Private PresentLine As Integer

    Private StockBranch As Integer
    Private EBranch As Integer
    Private SkChk As Boolean
    Private DefaultWt As Double
    ''' <summary>
    ''' StrProjectCode and StrAgainstCode are typed Double, so they hold numbers and start at 0.
    ''' </summary>
    Private StrProjectCode As Double
    Private StrAgainstCode As Double
    Private OutStAmt As Double
    Private StrColumn As String
    Private StrInsert As String
    ''' <summary>
    ''' TRANS and MAINS are separate SqlTransaction references and stay Nothing until assigned.
    ''' </summary>
    Private TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Private StoneLine As Integer

    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    Private EntMode As Integer
    ''' <summary>
    ''' ERefno and ELotNo are Double, which stores whole numbers exactly only up to 2^53, that is
    ''' 9,007,199,254,740,992. ERecIssNo is a Long and holds whole numbers only.
    ''' </summary>
    Private ERefno As Double
    Private ELotNo As Double
    Private ERecIssNo As Long
    Private EYearControl As String
    Private ENode_Id As String
    Private EBillNo As String
    Private MetalType As String
    ''' <summary>
    ''' DateSessionDate holds Date.MinValue until it is assigned.
    ''' </summary>
    Dim DateSessionDate As Date

End Class
