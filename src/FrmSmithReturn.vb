' Declares, for a Windows Forms form, the controls it shows and the class-level fields its other
' code shares. These include amount, tax and total values, bill number, type and date strings,
' Boolean flags, and SQL Server command, reader and transaction objects. No logic runs here. Each
' field holds its type's default value (0, Nothing or False) until other code in the class sets
' it.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSmithReturn
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are declared WithEvents so that methods with a Handles clause for these controls are
    ''' attached automatically. Assigning a new object to one of these fields moves its handlers to
    ''' the new object.
    ''' </summary>
    Friend WithEvents Label214 As Label
    Friend WithEvents Label66 As Label
    Friend WithEvents TxtWasVal As TextBox
    Friend WithEvents TxtWasAmt As TextBox
    Friend WithEvents ChkSalWasGrsWt As CheckBox
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents DtpBillDate As DateTimePicker
    Friend WithEvents TxtEstTime As TextBox
    Friend WithEvents TxtRemarks As TextBox
    Friend WithEvents TxtRecIssNo As TextBox
    Friend WithEvents RadioShow As RadioButton
    Friend WithEvents RadioModify As RadioButton
    Friend WithEvents RadioNew As RadioButton
    Friend WithEvents cmdSave As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents cmdlogin As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CboCashCounter As ComboBox
    ''' <summary>
    ''' This is a ComponentOne FlexGrid control rather than the standard Windows Forms grid.
    ''' </summary>
    Friend WithEvents MsfSmithTrans As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSASubName As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label75 As Label
    Friend WithEvents TxtEstNos As TextBox
    Friend WithEvents TxtStoneAmt As TextBox
    Friend WithEvents TxtHM As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents TxtTotalAmt As TextBox
    Friend WithEvents SkTimer As Timer

    ''' <summary>
    ''' Dim at class level makes these fields Private to the form. All of its methods share them,
    ''' and their values persist between calls.
    ''' </summary>
    Dim PrnAmount As Double
    Dim PrnTax As Double
    Dim PrnTotal As Double
    Dim PrnDiscount As Double
    Dim PrnRndOff As Double
    Dim TotSalesAmount As Double
    Dim TotPurchaseAmount As Double
    Dim PrnRefNo As Double
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim OrderNo As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim StartLine As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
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
    Dim PurchaseP As Boolean
    Dim SalesP As Boolean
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
    ''' A SqlDataReader keeps its connection busy until it is closed. Unless Multiple Active Result
    ''' Sets is enabled, no other command can run on that connection in the meantime.
    ''' </summary>
    Dim RsCategory As SqlDataReader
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
    ''' A command must have its Transaction property set to one of these transactions to take part
    ''' in it. That transaction must be committed or rolled back before another can begin on the
    ''' same connection.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' This is the only Public field here, so code outside the form can read or set it. A Short
    ''' holds values from -32,768 to 32,767.
    ''' </summary>
    Public g As Short
    Private CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' In VB.NET the As clause applies to every name in the list, so all three variables are
    ''' Double.
    ''' </summary>
    Dim edno, cuscode, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
End Class
