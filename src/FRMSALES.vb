' Declares the Windows Forms controls and the form-level state of FrmSales, a form that inherits
' System.Windows.Forms.Form and is marked as designer-generated. Controls are declared Friend
' WithEvents, so code in the same assembly can reach them, and any method with a Handles clause on
' one of them is attached whenever that field is assigned. The Dim fields below the controls are
' private to each form instance and shared by all of its methods: print totals, flags, codes, SQL
' commands, data readers and transactions. Because these fields live as long as the form, a value
' one handler writes is what the next handler reads until something overwrites it.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing.Printing
Imports System.Math
Imports System.Array
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container the designer uses to track components that need disposal; it stays Nothing until
    ''' something assigns it, so a Dispose override that uses it has to test for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to any WithEvents field such as this one detaches the Handles-bound
    ''' methods from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents FirstFrame As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtPanNo1 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtCrOpeBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtSilverRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtGoldRate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPayAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstChitAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtSavClosingNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPNetAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstPAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSNetAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSRAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstSAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LstAddress As System.Windows.Forms.ListBox
    ''' <summary>
    ''' The pages TabSA, TabPU and TabSR are held in separate fields; the controls on a page keep
    ''' their values while another page is selected.
    ''' </summary>
    Friend WithEvents TabEstimate As System.Windows.Forms.TabControl
    Friend WithEvents TabSA As System.Windows.Forms.TabPage
    ''' <summary>
    ''' These total boxes hold their figures as text, so arithmetic on them needs a numeric
    ''' conversion, and that conversion can fail on non-numeric text.
    ''' </summary>
    Friend WithEvents TxtTSalTotal As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalDisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalAmtWODisc As System.Windows.Forms.TextBox
    Friend WithEvents TxtTPartlySalWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTSalPcs As System.Windows.Forms.TextBox
    ''' <summary>
    ''' C1FlexGrid from the ComponentOne grid library; its cell values are typed as Object and need
    ''' converting before they are used in arithmetic.
    ''' </summary>
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPU As System.Windows.Forms.TabPage
    Friend WithEvents TabSR As System.Windows.Forms.TabPage
    Friend WithEvents TxtNames As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtEstFrom As System.Windows.Forms.TextBox
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents TxtCusID As System.Windows.Forms.TextBox
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents TxtBalance As System.Windows.Forms.TextBox
    Friend WithEvents TxtAdvance As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TxtToBeBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents TxtCheque As System.Windows.Forms.TextBox
    Friend WithEvents TxtCreditCard As System.Windows.Forms.TextBox
    Friend WithEvents TxtChitCard As System.Windows.Forms.TextBox
    Friend WithEvents TxtCreditBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents TxtCash As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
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
    ''' <summary>
    ''' Groups the cheque-entry controls (bank, cheque number, amount, date, charges) with the
    ''' totals boxes; the items of the LstBank ListView carry their values as subitem text only.
    ''' </summary>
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
    ''' Despite the Dtp prefix, this field and DtpWeddingDate are MaskedTextBox controls, not
    ''' DateTimePickers, so their Text can be partly filled; MaskCompleted reports whether every
    ''' required position is filled before the text is parsed as a date.
    ''' </summary>
    Friend WithEvents DtpChildDob As System.Windows.Forms.MaskedTextBox
    Friend WithEvents DtpWeddingDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents CboReligion As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents TextBox29 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox30 As System.Windows.Forms.TextBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents TextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents TextBox32 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents TextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    ''' <summary>
    ''' LstCollection, LstSales and LstPurchase are ListViews, so each row's columns are strings in
    ''' SubItems and have to be converted back to numbers before any totals are taken from them.
    ''' </summary>
    Friend WithEvents LstCollection As System.Windows.Forms.ListView
    Friend WithEvents LstSales As System.Windows.Forms.ListView
    Friend WithEvents LstPurchase As System.Windows.Forms.ListView
    ''' <summary>
    ''' SKPrint and SKGiftCouponPrint are separate PrintDocument components, each raising its own
    ''' PrintPage event; a PrintPage handler draws one page per call and sets e.HasMorePages to True
    ''' to be called for the next page.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The file dialogs' FileName is meaningful only after ShowDialog returns DialogResult.OK.
    ''' </summary>
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents FrameCustomerE As System.Windows.Forms.GroupBox
    Friend WithEvents CusflxE As System.Windows.Forms.ListView
    ''' <summary>
    ''' Txt2 through Txt1000, together with Txt200, TxtQty200 and TxtTot200, are individual text
    ''' boxes rather than an array, so any code that walks them has to name each one.
    ''' </summary>
    Friend WithEvents Txt2 As System.Windows.Forms.TextBox
    Friend WithEvents Txt5 As System.Windows.Forms.TextBox
    Friend WithEvents Txt10 As System.Windows.Forms.TextBox
    Friend WithEvents Txt20 As System.Windows.Forms.TextBox
    Friend WithEvents Txt50 As System.Windows.Forms.TextBox
    Friend WithEvents Txt100 As System.Windows.Forms.TextBox
    Friend WithEvents Txt500 As System.Windows.Forms.TextBox
    Friend WithEvents Txt1000 As System.Windows.Forms.TextBox
    Friend WithEvents Label231 As System.Windows.Forms.Label
    Friend WithEvents Label232 As System.Windows.Forms.Label
    Friend WithEvents Label233 As System.Windows.Forms.Label
    Friend WithEvents Label234 As System.Windows.Forms.Label
    Friend WithEvents Label235 As System.Windows.Forms.Label
    Friend WithEvents Label236 As System.Windows.Forms.Label
    Friend WithEvents Label237 As System.Windows.Forms.Label
    Friend WithEvents Label238 As System.Windows.Forms.Label
    Friend WithEvents Label239 As System.Windows.Forms.Label
    Friend WithEvents Label240 As System.Windows.Forms.Label
    Friend WithEvents TxtTot200 As System.Windows.Forms.TextBox
    Friend WithEvents Label241 As System.Windows.Forms.Label
    Friend WithEvents TxtQty200 As System.Windows.Forms.TextBox
    Friend WithEvents Txt200 As System.Windows.Forms.TextBox
    Friend WithEvents Label242 As System.Windows.Forms.Label
    Friend WithEvents TxtQty As System.Windows.Forms.TextBox
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents TxtCardDet As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ChkLedger and ChkManualBillNo expose their state through Checked; changing Checked in code
    ''' raises CheckedChanged just as a click does.
    ''' </summary>
    Friend WithEvents ChkLedger As System.Windows.Forms.CheckBox
    Friend WithEvents LblPrivilege As System.Windows.Forms.Label
    Friend WithEvents TxtPrivilegeID As System.Windows.Forms.TextBox
    Friend WithEvents Label244 As System.Windows.Forms.Label
    Friend WithEvents TxtPrivilegeName As System.Windows.Forms.TextBox
    Friend WithEvents SKGiftCouponPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents PhotoPictureLogo1 As System.Windows.Forms.PictureBox
    Friend WithEvents PhotoPictureLogo2 As System.Windows.Forms.PictureBox
    Friend WithEvents ChkManualBillNo As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Class-level String fields such as this one start as Nothing, not as text, for each new form
    ''' instance.
    ''' </summary>
    Dim RTranStr As String
    Dim BottomPrintText As String
    Dim AuthenticationShName As String
    ''' <summary>
    ''' The P-prefixed Double fields start at 0 and keep whatever the last assignment left, so a
    ''' value set while handling one row is still visible to the next method that reads it unless it
    ''' is overwritten.
    ''' </summary>
    Dim PWasPer As Double
    Dim PWasGm As Double
    Dim PWasFix As Double
    Dim PWasPcs As Double
    Dim PMCPer As Double
    Dim PMCGm As Double
    Dim PMCFix As Double
    Dim PMCPcs As Double
    Dim PHMPer As Double
    Dim PHMGm As Double
    Dim PHMFix As Double
    Dim PHMPcs As Double
    Dim PPurity As Double
    Dim PRate As Double

    ''' <summary>
    ''' Print switches start False for each form instance and stay as set until reassigned; no code
    ''' in this declaration resets them between prints.
    ''' </summary>
    Dim PrintSales As Boolean
    Dim PrintPurchase As Boolean
    Dim PrintCollection As Boolean
    Dim PrintSalesAmount As Boolean
    Dim PrintProductSummary As Boolean
    Dim ProductWiseDisc As Boolean
    Dim DuplicatePrint As Boolean
    ''' <summary>
    ''' Double accumulators for printed figures; Double sums of decimal amounts carry binary
    ''' rounding, for example 0.1 + 0.2 gives 0.30000000000000004, so values are rounded before
    ''' display, and Round is reachable unqualified through the System.Math import.
    ''' </summary>
    Dim PrnAmount As Double
    Dim PrnTax As Double
    Dim PrnTotal As Double
    Dim PrnDiscount As Double
    Dim PrnRndOff As Double
    Dim TotSalesAmount As Double
    Dim TotPurchaseAmount As Double
    Dim PrnGRate As Double
    Dim PrnSRate As Double
    Dim StkTagPcs As Double
    Dim StkTagWt As Double
    Dim StkStkAmt As Double

    Dim PrnPAmount As Double
    Dim PrnPTax As Double
    Dim PrnPTotal As Double
    ''' <summary>
    ''' Codes are held as Double; whole numbers up to 2^53 are exact in a Double, so equality tests
    ''' on codes stay reliable within that range.
    ''' </summary>
    Dim AuthenticationStaffCode As Double
    Dim PrnSGrsWt As Double
    Dim PrnSNetWt As Double
    Dim PrnSLessWt As Double
    Dim PrnSQty As Double
    Dim RecTotal As Double
    Dim VouStaffCode As Double
    Dim VouCusCode As Double
    Dim PrnPGrsWt As Double
    Dim PrnPNetWt As Double
    Dim PrnPLessWt As Double
    Dim PrnPQty As Double
    Dim SalManCod As Double
    Dim SalManCusCod As Double
    Dim CRSalManCod As Double
    Dim CRSalManCusCod As Double
    Dim RefSalManCod As Double
    Dim RefSalManCusCod As Double
    Dim PrnRefNo As Double
    ''' <summary>
    ''' Bill number, type, year and date details kept as strings; each starts as Nothing until
    ''' assigned.
    ''' </summary>
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim PrnBillUpDate As String
    Dim PrnBillUpTime As String
    Dim App_Journal_No As String
    Dim OrderNo As String
    ''' <summary>
    ''' Integer fields like these start at 0, which is indistinguishable from a value explicitly set
    ''' to 0.
    ''' </summary>
    Dim StockBranch As Integer
    Dim PrintCashDenomination As Integer
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim SRRef As String
    Dim StrMakerCode As String

    ''' <summary>
    ''' Boolean state such as Saved starts False for every new instance of the form and keeps its
    ''' value across handlers.
    ''' </summary>
    Dim DateValid As Boolean
    Dim OTPPass As Boolean
    Dim AuthenticationTF As Boolean
    Dim Saved As Boolean
    Dim MultyPrint As Boolean
    Dim VouDueDate As Boolean
    Dim IGST As Boolean
    Dim PurchaseBillNoSeperate As Boolean
    Dim SRBillNoSeperate As Boolean
    Dim PrnCashDenomination As Boolean
    Dim TaxBreakUpPrint As Boolean

    ''' <summary>
    ''' EntMode and the line counters below are plain Integers starting at 0; nothing in the
    ''' declaration limits the values they can take.
    ''' </summary>
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim StartLine As Integer
    Dim StartLinePur As Integer
    Dim CurViewRow As Integer
    Dim TaxSCnt As Integer
    Dim TaxPCnt As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim OrdAdvance As Double
    Dim CreditCode As Double
    Dim TOBECode As Double
    Dim WholeSale3 As Double


    ''' <summary>
    ''' Public fields can be set from outside the form before it is shown; being plain fields,
    ''' setting them raises no event and runs no code.
    ''' </summary>
    Public ViewShowTF As Boolean
    Public SRStockAutoPlusStock As Boolean
    Public PartlySalesAutoPlusStock As Boolean

    ''' <summary>
    ''' Despite its Str prefix, StrRateMode is a Boolean.
    ''' </summary>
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
    Dim TaxPurchaseSep As Boolean

    ''' <summary>
    ''' OrderRate and the code fields below hold the values from the latest assignment; Metal_code
    ''' is an Integer while MetalCode is a String, so the two cannot be compared without conversion.
    ''' </summary>
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim Printformats As Integer
    Dim b As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String
    Dim PurCostPRG As String
    Dim DiscFlag As String
    Dim Metal_code As Integer
    Dim StockTypeCode As Integer
    Dim ProCode As Integer
    Dim StoneLine As Integer

    ''' <summary>
    ''' STax and DiscVal are Doubles and SCategoryCode is a String; all three keep their values
    ''' between calls.
    ''' </summary>
    Dim STax As Double
    Dim DiscVal As Double
    Dim SCategoryCode As String

    Dim Purity As Double
    ''' <summary>
    ''' While a SqlDataReader held here is open, its SqlConnection cannot run another command unless
    ''' Multiple Active Result Sets is enabled, so the reader has to be closed before the connection
    ''' is reused.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    ''' <summary>
    ''' Tax, the sales codes and Wastage, HM and Mc are form-wide Doubles, so values computed for
    ''' one item stay in place until the next computation replaces them.
    ''' </summary>
    Dim Tax As Double
    Dim SalesCode As Double
    Dim STaxCode As Double
    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage As Double
    Dim HM As Double
    Dim Mc As Double

    ''' <summary>
    ''' FindResult is a String that starts as Nothing until assigned.
    ''' </summary>
    Dim FindResult As String

    Dim cuspurity As Double
    Dim SkChk As Boolean

    Dim DefaultWt As Double

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' A SqlTransaction kept in a field stays pending until Commit or Rollback is called; while it
    ''' is pending, each SqlCommand run on its connection must have its Transaction property set to
    ''' it, or execution throws InvalidOperationException.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim RTRANS As SqlClient.SqlTransaction
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' edno, cuscode and Ecuscode are Doubles and CUSNO is a Short; a Short holds only values from
    ''' -32768 to 32767, and assigning a larger number to it throws OverflowException.
    ''' </summary>
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean


    ''' <summary>
    ''' A SqlCommand held as a field keeps its CommandText, Parameters and Transaction between uses,
    ''' so reusing it carries over whatever the previous caller left unless those are reset.
    ''' </summary>
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    ''' <summary>
    ''' Same rule as RsCategory: while rss is open it occupies its connection.
    ''' </summary>
    Dim rss As SqlClient.SqlDataReader

    ''' <summary>
    ''' addressShow and ViewAddress are Boolean switches that start False.
    ''' </summary>
    Dim addressShow As Boolean

    Dim ViewAddress As Boolean
    ''' <summary>
    ''' StrDate holds a date as text, so comparing two such values compares strings, not dates.
    ''' </summary>
    Dim StrDate As String

    ''' <summary>
    ''' Typed as Object, so member calls on it are resolved at run time through late binding, which
    ''' needs Option Strict Off, and a missing member fails only when the call runs.
    ''' </summary>
    Dim StrFinder As Object

End Class
