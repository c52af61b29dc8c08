' Declares the controls and working state of a Windows Forms form. The controls are text boxes for
' weight, purity, wastage, rate and amount values, several C1FlexGrid grids, combo boxes, a list
' view and a timer. The fields hold numeric, text and flag values along with SQL Server readers,
' transactions and commands. The controls are Friend WithEvents, so handler methods of the class
' can bind to their events with Handles clauses. Every field starts at its type default (0,
' Nothing or False) until it is assigned.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSmithReceipt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These text boxes hold weight, purity, wastage and charge values as text, so arithmetic on
    ''' them needs a numeric conversion first.
    ''' </summary>
    Friend WithEvents TxtTotWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtMC As System.Windows.Forms.TextBox
    Friend WithEvents TxtPureWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtNTPurity As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasP As System.Windows.Forms.TextBox
    Friend WithEvents TxtPuritys As System.Windows.Forms.TextBox
    Friend WithEvents TxtWastage As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtStnWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These grids are ComponentOne C1FlexGrid controls, and WithEvents lets their events be
    ''' handled by name.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfSmithTrans As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can use these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents MsfShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStoneAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtHM As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboMethod As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents MsfOrder As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtSearchParty As System.Windows.Forms.TextBox
    Friend WithEvents MsfFilters As C1.Win.C1FlexGrid.C1FlexGrid

    ''' <summary>
    ''' Double fields start at 0 and String fields at Nothing, so a total or text read before
    ''' assignment yields 0 or Nothing rather than an error.
    ''' </summary>
    Private PrnAmount As Double
    Private PrnTax As Double
    Private PrnTotal As Double
    Private PrnDiscount As Double
    Private PrnRndOff As Double
    Private TotSalesAmount As Double
    Private TotPurchaseAmount As Double
    Private PrnRefNo As Double
    Private PrnBillNo As String
    Private PrnBillType As String
    Private PrnYearControl As String
    Private PrnBillDate As String
    Private OrderNo As String
    Private StrDueDate As String
    Private GSTNO As String
    Public RetformID As String
    Private EntMode As Integer
    Private IntLineSet As Integer
    Private StartLine As Integer
    Private PlusRate As Double, PlusRatePer As Double, Tag_No As Double, PC As Double, OrdAdvance As Double
    Private CreditCode As Double
    Public ViewShowTF As Boolean
    ''' <summary>
    ''' These Boolean flags are False until set.
    ''' </summary>
    Private StrRateMode As Boolean, LazerPrint As Boolean, SALES As Boolean, PURCHASE As Boolean, Print40col As Boolean
    Private PurchaseP As Boolean, SalesP As Boolean
    Private SearchFilter As Boolean, Saved As Boolean
    Private OrderRate As Double, OrdStoneLine As Integer, CounterCode As Integer
    Private b As String, MetalCode As String, Certificate As String, BillType As String, PurCostPRG As String
    Private Metal_code As Integer, StockTypeCode As Integer, ProCode As Integer, StoneLine As Integer
    Private STax As Double, SCategoryCode As String
    ''' <summary>
    ''' A data reader held in a field keeps its connection busy until it is closed. A second reader
    ''' on the same connection fails unless multiple active result sets are enabled.
    ''' </summary>
    Private Purity As Double, RsCategory As SqlClient.SqlDataReader
    Private Tax As Double, SalesCode As Double, STaxCode As Double, DiaStnSalesCode As Double, DiaStnSTaxCode As Double, CategoryCode As String
    Private Wastage As Double
    Private HM As Double
    Private Mc As Double
    Private FindResult As String
    Private cuspurity As Double
    Private SkChk As Boolean
    Private DefaultWt As Double
    Private StrColumn As String, StrInsert As String
    ''' <summary>
    ''' A command run under one of these transactions must have its Transaction property set to it
    ''' and must use the same connection. The transaction stays pending until Commit or Rollback.
    ''' </summary>
    Private TRANS As SqlClient.SqlTransaction
    Private MAINS As SqlClient.SqlTransaction
    Public g As Short
    Private CUSNO As Short
    Private SkCon As String
    Private PStrInsert As String
    Private PStrColumn As String
    Private edno As Double
    Private cuscode As Double
    Private Ecuscode As Double
    Private ch As Integer
    Private chk As Boolean
    ''' <summary>
    ''' These command objects persist between uses, so their CommandText, Connection and Transaction
    ''' keep whatever was last assigned.
    ''' </summary>
    Private StrSql As SqlClient.SqlCommand
    Private StrSqlT As SqlClient.SqlCommand
    Private rss As SqlClient.SqlDataReader
    Private addressShow As Boolean
    Private ViewAddress As Boolean

End Class
