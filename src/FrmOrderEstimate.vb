' Declares the fields of a Windows Forms form: text boxes, combo boxes, masked date boxes, a bank
' list view, one third-party grid, three DataGridViews, dialogs and print documents, plus
' class-level variables for bill numbers, rates and charges, print totals, mode flags and SQL
' Server objects. Because every variable sits at class level, all methods of the class share the
' same values, and those values persist between events until they are reassigned. Option Strict
' Off allows late binding and implicit narrowing conversions, so type mismatches surface at run
' time, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents, so methods of this class can attach to each control's events through
    ''' Handles clauses; assigning a new instance to one of these fields moves those handlers from
    ''' the old control to the new one.
    ''' </summary>
    Friend WithEvents CboOnlineType As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox19 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox21 As System.Windows.Forms.TextBox
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TxtKeyPress As System.Windows.Forms.TextBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents FrameBank As System.Windows.Forms.GroupBox
    Friend WithEvents DtpChqDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtBankCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtBankTotNos As System.Windows.Forms.TextBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents TxtBankTotAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents LstBank As System.Windows.Forms.ListView
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents TxtChqNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtChqAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents TxtBankCharge As System.Windows.Forms.TextBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    ''' <summary>
    ''' DtpChildDob and DtpWeddingDate are MaskedTextBox controls, not date pickers, so their Text
    ''' is a masked string that must be parsed and checked before it can be used as a date.
    ''' </summary>
    Friend WithEvents DtpChildDob As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents CboReligion As System.Windows.Forms.ComboBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents TxtAadharNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' MsfOrder is a C1FlexGrid, which counts its fixed header rows in its row indexes (one by
    ''' default), unlike the DataGridView controls below, whose row indexes start below the header.
    ''' </summary>
    Friend WithEvents MsfOrder As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Each PrintDocument raises its own PrintPage event, so PrintDocument1, SKPrint1, SKPrint2 and
    ''' SKSalPrint can each lay out their pages independently.
    ''' </summary>
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents TxtPrintFormat As System.Windows.Forms.TextBox
    Friend WithEvents SKPrint2 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CboChequeBank As System.Windows.Forms.ComboBox
    Friend WithEvents Label217 As System.Windows.Forms.Label
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents SKSalPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents MsfC As System.Windows.Forms.DataGridView
    Friend WithEvents MsfP As System.Windows.Forms.DataGridView
    Friend WithEvents MsfS As System.Windows.Forms.DataGridView

#Region "Variable declaration"

    ''' <summary>
    ''' Numeric fields start at 0 and Boolean flags at False, while String and object fields start
    ''' as Nothing rather than an empty string, so code that reads them before assigning them must
    ''' allow for Nothing.
    ''' </summary>
    Dim StrTable As String
    ''' <summary>
    ''' StrRefNo and StrBillNo are Double despite their prefix; under Option Strict Off, assigning
    ''' text to them converts it implicitly and throws InvalidCastException if the text is not
    ''' numeric.
    ''' </summary>
    Dim StrRefNo As Double
    Dim StrBillNo As Double
    Dim StrBillType As String
    Dim StrYearControl As String
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, not Nothing, so a test for Nothing cannot tell
    ''' whether it has been set.
    ''' </summary>
    Dim StrBillDate As Date
    ''' <summary>
    ''' In a VB.NET Dim list, the trailing As Double applies to every name, so all four variables
    ''' here are Double, as are those in the lists on the next three lines.
    ''' </summary>
    Dim PWasPer, PWasGm, PWasFix, PWasPcs As Double
    Dim PMCPer, PMCGm, PMCFix, PMCPcs As Double
    Dim PHMPer, PHMGm, PHMFix, PHMPcs As Double
    Dim PPurity, PRate As Double
    Dim PrnPAmount As Double
    Dim PrnPTax As Double
    Dim PrnPTotal As Double
    Dim PrintSales As Boolean
    Dim PrintPurchase As Boolean
    Dim PrintCollection As Boolean
    Dim PrintSalesAmount As Boolean
    Dim PrnAmount As Double
    Dim PrnTax As Double
    Dim PrnTotal As Double
    Dim PrnDiscount As Double
    Dim PrnRndOff As Double
    Dim TotSalesAmount As Double
    Dim TotPurchaseAmount As Double
    Dim PrnGRate As Double
    Dim PrnSRate As Double
    Dim PrnSGrsWt As Double
    Dim PrnSNetWt As Double
    Dim PrnSLessWt As Double
    Dim PrnSQty As Double
    Dim AdvWt As Double
    Dim AdvAmt As Double
    Dim PrnPGrsWt As Double
    Dim PrnPNetWt As Double
    Dim PrnPLessWt As Double
    Dim PrnPQty As Double
    Dim SalManCod As Double
    Dim PrnRefNo As Double
    ''' <summary>
    ''' PrnBillNo is a String while StrBillNo is a Double, so copying between them converts
    ''' implicitly; for example, 125 becomes "125", and non-numeric text fails going the other way.
    ''' </summary>
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    ''' <summary>
    ''' PrnBillDate is a String while StrBillDate is a Date, so implicit conversion between them
    ''' follows the current culture's date format.
    ''' </summary>
    Dim PrnBillDate As String
    Dim App_Journal_No As String
    Dim OrderNo As String
    Dim SRRef As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim OrderType As String
    Dim StrMakerCode As String
    Dim DateValid As Boolean
    Dim SRStockAutoPlusStock As Boolean
    Dim OTPPass As Boolean
    Dim PartlySalesAutoPlusStock As Boolean
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim StartLine As Integer
    Dim StockBranch As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim OrdAdvance As Double
    Dim CreditCode As Double
    Dim TOBECode As Double
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean
    Dim PURCHASE As Boolean
    Dim Print40col As Boolean
    Dim PurchaseP As Boolean
    Dim SalesP As Boolean
    Dim SR As Boolean
    Dim Exchange As Boolean
    Dim Pur As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String
    Dim PurCostPRG As String
    Dim Metal_code As Integer
    Dim StockTypeCode As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' A SqlDataReader kept in a field stays open until it is closed, and while it is open its
    ''' connection cannot run another command unless multiple active result sets are enabled.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage As Double
    Dim HM As Double
    Dim Mc As Double
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' These transactions are held at class level so that several methods can share them; every
    ''' SqlCommand run on the same connection must have its Transaction property set to the open
    ''' transaction, and each transaction must end in Commit or Rollback.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Short
    ''' <summary>
    ''' CUSNO is a Short, so assigning a value above 32,767 or below -32,768 throws
    ''' OverflowException.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' StrSql and StrSqlT hold SqlCommand objects, not text, despite their names, and rss is a
    ''' second class-level reader that follows the same open-connection rule as RsCategory.
    ''' </summary>
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    Dim rss As SqlClient.SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
#End Region

End Class
