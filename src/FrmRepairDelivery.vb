' Declares the fields of the FrmRepairDelivery partial class: print totals and weights, codes for
' metal, tax, salesman and customer, SQL command, reader and transaction objects, and mode flags.
' Every field is private except g, and none has an initializer, so numbers start at zero, Booleans
' at False, and object and String fields at Nothing.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports ADODB
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class FrmRepairDelivery

    ''' <summary>
    ''' Each of the four names is a String array with no bounds, so each is Nothing until it is
    ''' assigned or ReDim'd.
    ''' </summary>
    Dim TaxArray(), TaxArrayTaxPer(), TaxArrayTaxAmount(), TaxArrayTax() As String
    Dim PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnRndOff As Double
    Dim TotSalesAmount, TotPurchaseAmount As Double
    Dim PrnGRate, PrnSRate As Double
    Dim PrnSGrsWt, PrnSNetWt, PrnSLessWt As Double
    Dim PrnSQty As Double
    Dim OAppValue As Double
    Dim PrnRefNo As Double
    Dim PrnPGrsWt, PrnPNetWt, PrnPLessWt As Double
    Dim PrnPQty As Double
    ''' <summary>
    ''' PrnBillDate is held as a String, not a Date.
    ''' </summary>
    Dim PrnBillNo, PrnBillType, PrnYearControl, PrnBillDate As String
    Dim OrderNo As String 'stores orderno
    Dim OrderType As String 'stores ordertype
    Dim StrPrintType As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim TmpOrderNo As String
    Dim CurViewRow As Integer
    Dim StartLine As Integer
    Dim StrEstimate As String
    Dim LazerPrint As Boolean
    Dim IGST, SALES, PURCHASE, SalesP, PurchaseP, CusPrint As Boolean
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No, PC As Double
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim DateValid As Boolean
    Dim Print40col As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim SalManCod, CreditCode, TOBECode As Double
    Dim CRSalManCod, CRSalManCusCod, RefSalManCod, RefSalManCusCod As Double
    ''' <summary>
    ''' A single As clause types every name in the list, so b and the other four are all String.
    ''' </summary>
    Dim b, MetalCode, Certificate, BillType, PurCostPRG As String
    Dim Metal_code, StockTypeCode, ProCode, StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' A SqlDataReader held here keeps its connection busy until it is closed.
    ''' </summary>
    Dim RsCategory As SqlDataReader
    Dim Tax, SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage, HM, Mc As Double
    Dim r As Integer
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    Dim TRANS, MAINS As SqlTransaction
    Public g As Short
    ''' <summary>
    ''' A Short holds only -32768 to 32767, while cuscode and edno are Double.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' Despite the names, both are SqlCommand objects, not SQL text.
    ''' </summary>
    Dim StrSql, StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
End Class
