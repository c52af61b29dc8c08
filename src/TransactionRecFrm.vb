' Declares the designer-side half of a Windows Forms window: the controls it hosts and the private
' working fields its other members share between events. Each control field is Friend WithEvents,
' so handlers declared with Handles elsewhere in this partial class bind to whatever object the
' field currently references, and assigning a different control to the field moves those handlers
' with it. The two grids are ComponentOne C1FlexGrid controls, not standard Windows Forms grids.
' None of the private fields has an initializer, so each starts at its type default and stays the
' same until code in another part of the class sets it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TransactionRecFrm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are Friend, any code in the same assembly can read or replace a
    ''' control, not only this form.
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
    ''' MsfTaged is declared WithEvents, so C1FlexGrid events such as cell changes can be handled
    ''' with Handles MsfTaged clauses.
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
    ''' <summary>
    ''' MsfPurchaseDetails is a second, independent C1FlexGrid; nothing in these declarations links
    ''' its rows to MsfTaged.
    ''' </summary>
    Friend WithEvents MsfPurchaseDetails As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTagNoLot As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three radio buttons act as one exclusive group only if they share a parent container,
    ''' because Windows Forms clears sibling radio buttons within the same container when one is
    ''' checked.
    ''' </summary>
    Friend WithEvents RadioWOFixLot As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFixLot As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAllLot As System.Windows.Forms.RadioButton
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOpe As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' LstAddress is a ListView, so its content lives in an Items collection of ListViewItem
    ''' objects rather than a text value.
    ''' </summary>
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents TxtOWt As System.Windows.Forms.TextBox
    Friend WithEvents ChkOWt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkEntrypoint As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTranType As System.Windows.Forms.CheckBox

#Region "Variftrable Declation"
    ''' <summary>
    ''' Dim at class level makes this and every field in the region Private: visible to all members
    ''' of this class in any partial file, but not outside it.
    ''' </summary>
    Dim IntLineSet As Integer
    Dim Productfilter As String
    Dim ProductfilterD As String
    Dim TaxBreakUpPrint As Boolean
    Dim IGST As Boolean
    Dim DeliveryChallon As Boolean
    Dim MetalIssuePrint As Boolean
    ''' <summary>
    ''' TaxArray is declared without bounds, so it is Nothing until a ReDim or an array assignment,
    ''' and indexing it before then throws NullReferenceException.
    ''' </summary>
    Dim TaxArray() As String
    Dim PrnBranch As String
    Dim PrnHead As String
    Dim GSTNo As String
    Dim CollectionTable As String
    Dim StrEstimate As String
    Dim ERDate As String
    ''' <summary>
    ''' These totals start at 0 and keep their values across events, so they carry over from one
    ''' pass to the next unless code resets them.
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
    Dim R As Integer

    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer
    Dim StockBranch As Integer
    Dim EBranch As Integer
    Dim SkChk As Boolean


    Dim DefaultWt As Double
    ''' <summary>
    ''' StrProjectCode and StrAgainstCode are typed Double despite the Str prefix, so they hold
    ''' numbers, not text.
    ''' </summary>
    Dim StrProjectCode As Double
    Dim StrAgainstCode As Double
    Dim OutStAmt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' TRANS and MAINS stay Nothing until a BeginTransaction result is stored in them, and a
    ''' SqlTransaction can be committed or rolled back only once, so each unit of work needs a new
    ''' one.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StoneLine As Integer
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double

    ''' <summary>
    ''' EntMode starts at 0, so any code that branches on it sees 0 until it is assigned.
    ''' </summary>
    Dim EntMode As Integer
    Dim ERefno As Double
    Dim ELotNo As Double
    Dim TxtSAmount As Double
    Dim TxtSTax As Double
    ''' <summary>
    ''' ERecIssNo is a 64-bit Long, while ERefno and ELotNo beside it are Double.
    ''' </summary>
    Dim ERecIssNo As Long
    Dim EYearControl As String
    Dim ENode_Id As String
    Dim EBillNo As String

    Dim MetalType As String

    ''' <summary>
    ''' Until it is assigned, DateSessionDate holds Date.MinValue, the default for a Date field, not
    ''' the current date.
    ''' </summary>
    Dim DateSessionDate As Date
#End Region


End Class
