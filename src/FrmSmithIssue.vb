' Declares the designer-generated part of a partial Windows Forms form: the labels, text boxes,
' combo boxes, check box, buttons, date picker, radio buttons and masked text box it holds, plus
' many class-level fields for totals, print values, flags, codes and SQL Server objects. The
' controls are Friend WithEvents, so a Handles clause in this class can attach handlers to them,
' and other code in the same assembly can reach them. The Dim fields are private to the class and
' start at their type defaults (0, False or Nothing). Because they belong to the instance, their
' values persist between calls on one open form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmSmithIssue
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new control to a WithEvents field detaches Handles-bound handlers from the old
    ''' control and attaches them to the new one, so these fields should be replaced only through
    ''' assignment, never bypassed.
    ''' </summary>
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents CboTagType As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOrdRepNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtRateId As System.Windows.Forms.TextBox
    Friend WithEvents TextBox61 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox62 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox63 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox64 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox65 As System.Windows.Forms.TextBox
    Friend WithEvents CboSubProName As System.Windows.Forms.ComboBox
    Friend WithEvents CboProName As System.Windows.Forms.ComboBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents TextBox66 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    ''' <summary>
    ''' Plain TextBox controls hold only text, so any numeric use of these values needs a conversion
    ''' that can fail on empty or non-numeric input.
    ''' </summary>
    Friend WithEvents TxtSilverBullion As System.Windows.Forms.TextBox
    Friend WithEvents TxtGoldBullion As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtEstNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiaTax As System.Windows.Forms.TextBox
    Friend WithEvents TxtStnTax As System.Windows.Forms.TextBox
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents CboWas As System.Windows.Forms.ComboBox
    Friend WithEvents CboHm As System.Windows.Forms.ComboBox
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label167 As System.Windows.Forms.Label
    Friend WithEvents TxtTagGrsWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagDiaWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagStWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagDiaAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagStAmt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagRateId As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagStPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTagDiaPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtStonePcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiamondPcs As System.Windows.Forms.TextBox
    Friend WithEvents Label215 As System.Windows.Forms.Label
    Friend WithEvents Label214 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TxtWasVal As System.Windows.Forms.TextBox
    Friend WithEvents TxtWasAmt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A CheckBox starts unchecked unless its Checked property is set, so reading it before setup
    ''' gives False.
    ''' </summary>
    Friend WithEvents ChkSalWasGrsWt As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtEstTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents CboTranNo As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtTDS As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' A MaskedTextBox's Text can include mask literals or prompt characters depending on
    ''' TextMaskFormat, so a date read from it may not parse until the mask is fully filled.
    ''' </summary>
    Friend WithEvents mTxtChqDate As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' Despite the Str prefix, StrAgainstCode holds a Double and StrProjectCode holds an Int32, and
    ''' both start at 0.
    ''' </summary>
    Dim StrAgainstCode As Double
    Dim StrProjectCode As Int32

    Dim ROUNDOFFCODE As Double
    ''' <summary>
    ''' Double arithmetic is binary floating point, so summed weights or amounts can carry tiny
    ''' errors; for example, 0.1 + 0.2 gives 0.30000000000000004, so totals need rounding before
    ''' display or comparison.
    ''' </summary>
    Dim RecTotal As Double
    Dim DifferWt As Double
    Dim TotWt As Double
    Dim TotPureWt As Double
    Dim TotConWt As Double
    Dim OpeWt As Double
    Dim OpeAmt As Double
    Dim TotAmt As Double
    Dim TotLessWt As Double
    Dim TotStnWt As Double
    Dim TotNetWt As Double
    Dim TotWastage As Double
    Dim TotQty As Double
    ''' <summary>
    ''' Every Boolean field here starts False until assigned.
    ''' </summary>
    Dim SaveYN As Boolean
    Dim OldAllow As Boolean
    Dim StockAllow As Boolean
    Dim CashAllow As Boolean
    ''' <summary>
    ''' Unlike the Dim fields around them, these four are Public, so code outside the form can set
    ''' or read them. They are declared Double, so an integer count assigned to them widens without
    ''' any explicit conversion.
    ''' </summary>
    Public AddCnt As Double
    Public EditCnt As Double
    Public DeleteCnt As Double
    Public ViewCnt As Double

    Dim PrnAmount As Double
    Dim PrnTax As Double
    Dim PrnTotal As Double
    Dim PrnDiscount As Double
    Dim PrnRndOff As Double
    Dim TotSalesAmount As Double
    Dim TotPurchaseAmount As Double
    Dim PrnRefNo As Double
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string. VB string concatenation treats
    ''' Nothing as empty, but calling an instance method such as Trim on an unassigned field throws
    ''' NullReferenceException.
    ''' </summary>
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim PrnMetalType As String
    Dim CusName As String
    Dim UpTime As String
    Dim PrnBtype As String
    Dim StrEstimate As String
    Dim OrderNo As String
    Dim Metals As String

    Dim StrDueDate As String
    Dim GSTNO As String

    ''' <summary>
    ''' The Int32 fields start at 0, and a value outside about ±2.1 billion assigned with a
    ''' narrowing conversion throws OverflowException.
    ''' </summary>
    Dim EntMode As Int32
    Dim IntLineSet As Int32
    Dim StartLine As Int32

    Dim PlusRate As Double
    Dim PlusRatePer As Double

    Dim Tag_No As Double
    Dim PC As Double

    Dim OrdAdvance As Double
    Dim CreditCode As Double
    Dim ViewShowTF As Boolean

    ''' <summary>
    ''' Despite the Str prefix, StrRateMode is a Boolean and starts False.
    ''' </summary>
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean
    Dim PURCHASE As Boolean
    Dim Print40col As Boolean
    Dim PurchaseP As Boolean
    Dim SalesP As Boolean

    Dim OrderRate As Double
    Dim OrdStoneLine As Int32
    Dim CounterCode As Int32
    Dim b As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String
    Dim PurCostPRG As String

    Dim Metal_code As Int32
    Dim StockTypeCode As Int32

    Dim ProCode As Int32
    Dim StoneLine As Int32
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy. Unless multiple active result sets are
    ''' enabled on that connection, running another command on it before the reader is closed fails.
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
    Dim r As Integer
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' A command run on a connection that has an open SqlTransaction must have its Transaction
    ''' property set to that transaction, or SqlClient throws. Once committed or rolled back, the
    ''' transaction object cannot be used again.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction

    Public g As Int16
    ''' <summary>
    ''' CUSNO is Int16, so it holds at most 32767, and assigning a larger value throws
    ''' OverflowException.
    ''' </summary>
    Dim CUSNO As Int16

    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    ''' <summary>
    ''' In VB.NET the As clause applies to every name in the list, so edno, cuscode and Ecuscode are
    ''' all Double.
    ''' </summary>
    Dim edno, cuscode, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' Despite the Str prefix, StrSql and StrSqlT hold SqlCommand objects, not SQL text.
    ''' </summary>
    Private StrSql As SqlClient.SqlCommand
    Private StrSqlT As SqlClient.SqlCommand
    Private rss As SqlClient.SqlDataReader

    ''' <summary>
    ''' Both address flags start False until assigned.
    ''' </summary>
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean

End Class
