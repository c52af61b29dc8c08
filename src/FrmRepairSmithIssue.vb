' Holds the form-level state of this partial class as private fields: Double totals, weights,
' rates and codes, String bill details, Boolean print and mode flags, and SQL data-access objects.
' Because Dim at class level makes a field private to the class, every part of this partial class
' shares these values. No field is initialised here, so numbers start at 0, Booleans at False and
' Strings at Nothing until some method assigns them.
Partial Public Class FrmRepairSmithIssue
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
    Dim PrnPGrsWt As Double
    Dim PrnPNetWt As Double
    Dim PrnPLessWt As Double
    Dim PrnPQty As Double
    Dim SalManCod As Double
    Dim PrnRefNo As Double
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim CurViewRow As Integer
    Dim StartLine As Integer 'To Print Secound Page From First
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean
    Dim PURCHASE As Boolean
    Dim Print40col As Boolean
    Dim PurchaseP As Boolean
    Dim SalesP As Boolean
    Dim AddressView As Boolean
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    Dim StrEstimate As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String

    '*************New Code********************
    Dim PurCostPRG As String
    Dim Metal_code As Integer
    Dim StockTypeCode As Integer
    Dim ProCode As Integer
    Dim StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so no other command can run on
    ''' that connection while this reader stays open, unless multiple active result sets are
    ''' enabled.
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
    ''' Any SqlCommand meant to run inside one of these transactions must have its Transaction
    ''' property set to it. The transaction must also be committed or rolled back before its
    ''' connection is used again.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction

    ''' <summary>
    ''' This is the only field declared Public, so code outside the class can read and change it.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String

    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand

    Dim rss As SqlClient.SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean


End Class
