' Declares the form's child controls and the private state that the rest of the class shares. The
' controls include a radio button, buttons, labels, combo boxes, text boxes, a timer and several
' C1FlexGrid grids. The class also keeps running amounts, print values, codes and flags, plus
' ADO.NET command, reader and transaction objects. None of this has logic here. Because every
' value is a class-level field, each method of the partial class reads and writes the same
' instance.
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Management
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSmithReceiptBalance
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these controls, and assigning a new
    ''' control to a field moves those handlers to it. Friend makes the controls reachable from
    ''' anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents TxtEstNos As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents MsfSeperate As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfTagNonTag As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfAmount As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CboSaTaged As System.Windows.Forms.ComboBox
    Friend WithEvents MsfSaTag As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSaAmount As System.Windows.Forms.ComboBox
    Friend WithEvents MsfSaAmount As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtCurWt As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TxtRate As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboConvertType As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdlogin As System.Windows.Forms.Button

    ''' <summary>
    ''' A Dim at class level is Private. Numeric fields start at 0, Booleans at False and Strings at
    ''' Nothing until some method assigns them.
    ''' </summary>
    Dim ROUNDOFFCODE As Double
    Dim RecTotal As Double
    Dim SaveYN As Boolean
    Dim PrnAmount As Double, PrnTax As Double, PrnTotal As Double, PrnDiscount As Double, PrnRndOff As Double, TotSalesAmount As Double, TotPurchaseAmount As Double
    Dim PrnRefNo As Double
    Dim PrnBillNo As String, PrnBillType As String, PrnYearControl As String, PrnBillDate As String, PrnMetalType As String, CusName As String
    Dim PrnBtype As String
    Dim OrderNo As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim StartLine As Integer
    Dim PlusRate As Double, PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim OrdAdvance As Double
    Dim CreditCode As Double
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean
    Dim PURCHASE As Boolean
    Dim Print40col As Boolean
    ''' <summary>
    ''' In VB.NET, As Boolean applies to both names, so PurchaseP and SalesP are both Boolean.
    ''' </summary>
    Dim PurchaseP, SalesP As Boolean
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
    Dim ProCode As Integer
    Dim StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' A SqlDataReader held in a field must be closed before another command runs on the same
    ''' connection, unless multiple active result sets are enabled.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    Dim Tax As Double
    Dim SalesCode As Double, STaxCode As Double
    Dim DiaStnSalesCode As Double, DiaStnSTaxCode As Double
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
    ''' While a connection has an open local transaction, any command run on it must have its
    ''' Transaction property set to that transaction, or ADO.NET throws.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' g is the only Public field, so code outside the assembly can read and set it. As a Short, it
    ''' holds values from -32768 to 32767.
    ''' </summary>
    Public g As Short
    ''' <summary>
    ''' As a Short, CUSNO overflows if it is assigned a value above 32767.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    Dim edno As Double
    Dim cuscode As Double, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' Despite their names, StrSql and StrSqlT hold SqlCommand objects, not SQL text.
    ''' </summary>
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    Dim rss As SqlClient.SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
End Class
