' Declares the controls and the per-instance state of a Windows Forms form; no logic runs here.
' The controls include labels, text boxes, combo boxes, list views, date pickers, a C1FlexGrid,
' picture boxes and a print document. The state fields cover rates, weights, tax and print totals,
' flags, SQL transactions, a command and readers. Every field starts at its type's default: 0 for
' numbers, False for Booleans and Nothing for strings and objects. All fields keep their values
' for the life of the form instance, so a value set during one entry stays until it is overwritten
' or reset.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports ADODB
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Net.Mail
Imports AForge.Video
Imports AForge.Video.DirectShow
Imports System.ComponentModel
Imports System.Math
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Globalization.CultureInfo
Imports System.Media

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderDelivery
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The controls are declared WithEvents so that methods can bind to their events with Handles
    ''' clauses. Assigning a new control to one of these fields detaches those handlers from the old
    ''' object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents TextBox22 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox28 As System.Windows.Forms.TextBox
    Friend WithEvents TxtKeyPress As System.Windows.Forms.TextBox
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    ''' <summary>
    ''' FrameBank is a GroupBox and the bank fields that follow are declared as separate fields.
    ''' Moving a control in or out of the frame changes its parent, not how it is referenced here.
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
    ''' Despite the Dtp prefix, DtpChildDob and DtpWeddingDate are MaskedTextBox controls, not
    ''' DateTimePickers. Code reading them gets the masked text as a String. An unfilled mask still
    ''' leaves its literal characters in that text, so it must be checked before being converted to
    ''' a date.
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
    Friend WithEvents Label108 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' The TxtQty and Txt boxes form parallel sets named by the suffixes 1, 2, 5, 10, 20, 50, 100,
    ''' 500 and 1000. TxtQtyCoin has no Txt partner. The 200 set (TxtTot200, TxtQty200 and Txt200)
    ''' is declared further down.
    ''' </summary>
    Friend WithEvents TxtQtyCoin As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty20 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty50 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty100 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty500 As System.Windows.Forms.TextBox
    Friend WithEvents TxtQty1000 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox37 As System.Windows.Forms.TextBox
    Friend WithEvents Txt1 As System.Windows.Forms.TextBox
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
    ''' <summary>
    ''' TxtTot200 is the only TxtTot box declared for any suffix, so the 200 suffix has three boxes
    ''' where the others have two.
    ''' </summary>
    Friend WithEvents TxtTot200 As System.Windows.Forms.TextBox
    Friend WithEvents Label241 As System.Windows.Forms.Label
    Friend WithEvents TxtQty200 As System.Windows.Forms.TextBox
    Friend WithEvents Txt200 As System.Windows.Forms.TextBox
    Friend WithEvents Label242 As System.Windows.Forms.Label
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents TxtCardDet As System.Windows.Forms.TextBox
    Friend WithEvents TxtVoucherNo As System.Windows.Forms.TextBox
    Friend WithEvents Label216 As System.Windows.Forms.Label
    Friend WithEvents TxtPrivilegeName As System.Windows.Forms.TextBox
    Friend WithEvents LblPrivilege As System.Windows.Forms.Label
    Friend WithEvents TxtLastVisitDate As System.Windows.Forms.TextBox
    Friend WithEvents TxtPrivilegeID As System.Windows.Forms.TextBox
    Friend WithEvents Label244 As Label
    ''' <summary>
    ''' The PrintDocument is declared WithEvents, so its PrintPage handler is bound by a Handles
    ''' clause. Calling Print raises PrintPage once per page until the handler sets HasMorePages to
    ''' False.
    ''' </summary>
    Friend WithEvents SKGiftCouponPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents CusFlx1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents PhotoPictureLogo2 As PictureBox
    Friend WithEvents PhotoPictureLogo1 As PictureBox

    ''' <summary>
    ''' In VB.NET every name in a comma list takes the type written at the end. Here all three names
    ''' are Strings, and in the Double lines below every name is a Double.
    ''' </summary>
    Private RTranStr, BottomPrintText, AuthenticationShName As String

    ''' <summary>
    ''' These Doubles start at 0.0, so a rate or percentage that is never loaded takes part in
    ''' calculations as zero rather than raising an error.
    ''' </summary>
    Private PWasPer, PWasGm, PWasFix, PWasPcs, PMCPer, PMCGm, PMCFix, PMCPcs, PHMPer, PHMGm, PHMFix, PHMPcs, PPurity, PRate As Double
    Private PrnPAmount, PrnPTax, PrnPTotal, AuthenticationStaffCode As Double

    Private VouStaffCode, VouCusCode As Double

    Private PrintSales, PrintPurchase, PrintCollection, PrintSalesAmount As Boolean
    Private VouDueDate As Boolean
    Private DuplicatePrint As Boolean
    Private PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnRndOff, TotSalesAmount, TotPurchaseAmount As Double
    Private PrnGRate, PrnSRate, PrnSGrsWt, PrnSNetWt, PrnSLessWt, PrnSQty, AdvWt As Double
    Private PrnPGrsWt, PrnPNetWt, PrnPLessWt, PrnPQty, SalManCod As Double
    Private PrnRefNo As Double
    ''' <summary>
    ''' These String fields start as Nothing, not as an empty string. Concatenating Nothing acts
    ''' like an empty string, but calling a member such as Length on it throws
    ''' NullReferenceException.
    ''' </summary>
    Private PrnBillNo, PrnBillType, PrnYearControl, PrnBillDate, PrnBillUpDate, PrnBillUpTime As String
    Private App_Journal_No As String

    Private OrderNo As String
    Private SRRef As String
    Private StrDueDate As String
    Private GSTNO As String
    Private OrderType As String
    Private StrMakerCode As String

    Private DateValid As Boolean
    ''' <summary>
    ''' These Booleans start as False, so each option stays off until it is set.
    ''' </summary>
    Private SRStockAutoPlusStock, OTPPass, PartlySalesAutoPlusStock As Boolean

    Private PrnCashDenomination As Boolean
    Private TaxBreakUpPrint As Boolean

    Private EntMode As Integer
    Private IntLineSet As Integer
    Private StartLine As Integer
    Private StockBranch As Integer
    Private PrintCashDenomination As Integer
    Private TaxSCnt As Integer
    Private TaxPCnt As Integer
    ''' <summary>
    ''' Tag_No and PC are Doubles, so values assigned to them are stored as floating point rather
    ''' than as integers.
    ''' </summary>
    Private PlusRate, PlusRatePer, Tag_No, PC As Double
    Private OrdAdvance As Double
    Private CreditCode As Double
    Private TOBECode As Double
    Private SalManCusCod As Double

    Private ViewShowTF, StrRateMode, AuthenticationTF, LazerPrint As Boolean
    Private SALES, PURCHASE, Print40col As Boolean
    Private PurchaseP, SalesP, SR, Exchange, Pur As Boolean
    Private TaxPurchaseSep As Boolean

    Private OrderRate As Double
    Private OrdStoneLine As Integer
    Private CounterCode As Integer
    Private Printformats As Integer
    ''' <summary>
    ''' A Dim at class level declares a Private field, the same as the Private lines around it.
    ''' </summary>
    Dim b As String
    Dim MetalCode, Certificate, BillType, PurCostPRG As String
    Dim Metal_code, StockTypeCode As Integer
    Private ProCode, StoneLine As Integer
    Private STax, Purity As Double
    Dim SCategoryCode As String
    ''' <summary>
    ''' The SqlDataReader is held in a field, so it stays open until it is closed. Without multiple
    ''' active result sets, no other command can run on the same connection while it is open.
    ''' </summary>
    Private RsCategory As SqlDataReader


    Private Tax, SalesCode As Double
    Private STaxCode As Double
    Private DiaStnSalesCode As Double
    Private DiaStnSTaxCode As Double

    Private CategoryCode As String
    Private Wastage As Double
    Private HM As Double
    Private Mc As Double


    Private FindResult As String

    Private cuspurity As Double

    Private SkChk As Boolean

    Private DefaultWt As Double

    Private StrColumn As String
    Private StrInsert As String

    ''' <summary>
    ''' All three transaction fields start as Nothing. When a connection has a pending local
    ''' transaction, any SqlCommand run on it must have its Transaction property set to that
    ''' transaction, or SqlClient throws InvalidOperationException. Once Commit or Rollback has been
    ''' called, the transaction object cannot be used again.
    ''' </summary>
    Private TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Private RTRANS As SqlTransaction
    Public g As Short
    ''' <summary>
    ''' CUSNO is a Short, so values above 32767 overflow when assigned to it.
    ''' </summary>
    Private CUSNO As Short
    Dim SkCon As String


    Private PStrInsert As String
    Private PStrColumn As String
    ''' <summary>
    ''' edno, cuscode and Ecuscode are all Doubles, because of the trailing As clause.
    ''' </summary>
    Dim edno, cuscode, Ecuscode As Double
    Private ch As Integer
    Private chk As Boolean

    ''' <summary>
    ''' Despite the Str prefix, StrSql and StrSqlT hold SqlCommand objects, not SQL text. Their
    ''' CommandText, Connection and Transaction must be set before they are executed.
    ''' </summary>
    Private StrSql As SqlCommand
    Private StrSqlT As SqlCommand
    ''' <summary>
    ''' Like RsCategory, rss is a reader kept in a field, so it blocks its connection until it is
    ''' closed.
    ''' </summary>
    Private rss As SqlDataReader
    ''' <summary>
    ''' StrFinder is typed Object, so it can hold any value. Member calls on it are resolved only at
    ''' run time through late binding, and a wrong member fails only when that call runs.
    ''' </summary>
    Private StrFinder As Object

    Private addressShow As Boolean
    ''' <summary>
    ''' addressShow and ViewAddress are separate Booleans, and both start False.
    ''' </summary>
    Private ViewAddress As Boolean

End Class
