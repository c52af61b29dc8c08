' Declares the controls and working state of a Windows Forms form marked as designer-generated:
' labels, text boxes, combo boxes, list views, date pickers, masked boxes, a FlexGrid, a print
' document and a check box, then private fields for amounts, weights, rates, flags, codes and
' database objects. The imports let code in this class use SqlClient, registry, Crystal Reports
' and C1 grid types without qualifying them. No method appears here, and no field has an
' initializer, so every field holds its type's default until code in the class assigns it.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports AxCrystalActiveXReportViewerLib105
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes each control reachable from any code in the same assembly, and WithEvents lets
    ''' methods attach to its events through Handles. Assigning a new control to one of these fields
    ''' moves those handlers from the old instance to the new one.
    ''' </summary>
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
    ''' Unlike the DateTimePicker fields, this one is a MaskedTextBox, so its value comes back as
    ''' masked text rather than a DateTime and must be parsed before it can be used as a date.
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
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A PrintDocument prints by raising its PrintPage event once per page after Print is called.
    ''' WithEvents lets a Handles method draw each page and set HasMorePages to ask for another.
    ''' </summary>
    Friend WithEvents SKPrint2 As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The grid type comes from the C1 FlexGrid library rather than Windows Forms, so its rows,
    ''' cells and events follow that library's API.
    ''' </summary>
    Friend WithEvents MsfTagedShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkPC As CheckBox

    ''' <summary>
    ''' Class-level Dim fields are private to the form. Strings start as Nothing, numbers as 0 and
    ''' Booleans as False. Concatenation treats Nothing as empty, but calling a member such as
    ''' Length on a Nothing string throws.
    ''' </summary>
    Dim RTranStr As String
    Dim BottomPrintText As String
    Dim PrnBillUpTime As String
    Dim PrnPAmount As Double
    Dim PrnPTax As Double
    Dim PrnPTotal As Double
    ''' <summary>
    ''' Each name here has its own As clause, so all four names on this line and the two lines below
    ''' are Double.
    ''' </summary>
    Dim PWasPer As Double, PWasGm As Double, PWasFix As Double, PWasPcs As Double
    Dim PMCPer As Double, PMCGm As Double, PMCFix As Double, PMCPcs As Double
    Dim PHMPer As Double, PHMGm As Double, PHMFix As Double, PHMPcs As Double
    Dim PPurity As Double
    Dim PRate As Double
    Dim PrnAmount As Double, PrnTax As Double, PrnTotal As Double, PrnDiscount As Double, PrnRndOff As Double
    Dim TotSalesAmount As Double, TotPurchaseAmount As Double
    Dim PrnGRate As Double, PrnSRate As Double, PrnSGrsWt As Double, PrnSNetWt As Double, PrnSLessWt As Double, PrnSQty As Double
    Dim PrnPGrsWt As Double, PrnPNetWt As Double, PrnPLessWt As Double, PrnPQty As Double
    ''' <summary>
    ''' Codes and reference numbers stored as Double hold whole numbers exactly only up to 2^53,
    ''' which is 9,007,199,254,740,992. Above that, neighbouring integers collapse to the same
    ''' value.
    ''' </summary>
    Dim SalManCod As Double, PrnRefNo As Double
    Dim PrnBillNo As String, PrnBillType As String, PrnYearControl As String, PrnBillDate As String
    Dim OrderNo As String
    Dim StrDueDate As String
    Dim DateValid As Boolean
    Dim OTPPass As Boolean
    Dim GSTNO As String
    Dim SR As Boolean, Pur As Boolean, Exchange As Boolean, IGST As Boolean, MultyPrint As Boolean
    Dim EntMode As Integer, IntLineSet As Integer, StartLine As Integer, CurViewRow As Integer, StockBranch As Integer
    Dim PlusRate As Double, PlusRatePer As Double, Tag_No As Double, PC As Double, OrdAdvance As Double, CreditCode As Double
    Dim StrMakerCode As String
    Dim ViewShowTF As Boolean, StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean, PURCHASE As Boolean
    Dim Print40col As Boolean
    Dim PurchaseP As Boolean, SalesP As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim StartLinePur As Integer
    Dim b As String, MetalCode As String, Certificate As String, BillType As String, PurCostPRG As String
    Dim Metal_code As Integer, StockTypeCode As Integer, ProCode As Integer
    Dim StoneLine As Integer, STax As Double
    ''' <summary>
    ''' A SqlDataReader kept in a field stays bound to its connection until it is closed. While it
    ''' is open, that connection cannot run another command unless multiple active result sets are
    ''' enabled.
    ''' </summary>
    Dim SCategoryCode As String, Purity As Double, RsCategory As SqlDataReader
    Dim Tax As Double, SalesCode As Double, STaxCode As Double, DiaStnSalesCode As Double, DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage As Double
    Dim HM As Double
    Dim Mc As Double
    Dim FindResult As String, cuspurity As Double, SkChk As Boolean, DefaultWt As Double
    ''' <summary>
    ''' While a SqlTransaction is pending, SqlClient rejects any command on its connection whose
    ''' Transaction property is not set to that transaction. After Commit or Rollback, the object
    ''' cannot be used again.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String, TRANS As SqlTransaction, MAINS As SqlTransaction, RTRANS As SqlTransaction
    ''' <summary>
    ''' This is the only field in the class declared Public, so code outside the form can read and
    ''' write it. As a Short, it is limited to -32768 through 32767.
    ''' </summary>
    Public g As Short
    ''' <summary>
    ''' This is also a Short, so converting a value above 32767 into it raises an OverflowException.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String, PStrColumn As String
    Dim edno As Double, cuscode As Double, Ecuscode As Double
    Dim ch As Integer, chk As Boolean
    ''' <summary>
    ''' Holds a SqlCommand object, not SQL text. Executing it runs its CommandText on its
    ''' Connection, and disposing it does not close that connection.
    ''' </summary>
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    ''' <summary>
    ''' Like RsCategory, a reader held here keeps its connection busy until Close is called.
    ''' </summary>
    Dim rss As SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
    ''' <summary>
    ''' A date held as a String gets no date checks. Comparing or sorting it follows character
    ''' order, which matches calendar order only when the year comes first and every part is
    ''' zero-padded.
    ''' </summary>
    Dim StrDate As String
End Class
