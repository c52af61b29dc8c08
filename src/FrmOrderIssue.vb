' Declares the controls of an order-issue form and the form-level state that its other
' partial-class code shares, and disposes the designer component container. The controls are text
' boxes, combo boxes, date pickers, radio buttons, buttons, C1FlexGrid and DataGridView grids, a
' timer, a file dialog, a print document and a print dialog. The remaining fields hold running
' totals, print values, mode flags, codes and ADO.NET objects that persist between event handlers.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderIssue
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose, where disposing is True, and
            ' only if the designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any part of this partial class attach event handlers to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtOpWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdReSet As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtApCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtEstTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtStaffName As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' SKPrint is a WithEvents PrintDocument, so its PrintPage handler can read the class-level Prn
    ''' fields below while each page is drawn.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Fields declared with Dim at class level are Private and keep their values between event
    ''' handlers. Numbers start at 0, Booleans start False and Strings start as Nothing until
    ''' assigned.
    ''' </summary>
    Dim PrnAmount As Double, PrnTax As Double, PrnTotal As Double, PrnDiscount As Double, PrnRndOff As Double
    Dim TotSalesAmount As Double, TotPurchaseAmount As Double
    Dim PrnGRate As Double, PrnSRate As Double, PrnSGrsWt As Double, PrnSNetWt As Double, PrnSLessWt As Double, PrnSQty As Double
    Dim PrnTotalSal As Double
    Dim OAppValue As Double
    Dim PrnPGrsWt As Double, PrnPNetWt As Double, PrnPLessWt As Double, PrnPQty As Double, SalManCod As Double, PrnRefNo As Double
    ''' <summary>
    ''' These strings are Nothing, not empty, until code sets them, so comparisons and concatenation
    ''' meet Nothing on first use.
    ''' </summary>
    Dim PrnBillNo As String, PrnBillType As String, PrnYearControl As String, PrnBillDate As String, OrderType As String, PrnBillUpTime As String, OrderNo As String, StrDueDate As String, GSTNO As String, StrOrderNo As String
    Dim ViewShowTF As Boolean, StrRateMode As Boolean, LazerPrint As Boolean, SALES As Boolean, PURCHASE As Boolean, Print40col As Boolean
    Dim PurchaseP As Boolean, SalesP As Boolean, AddressView As Boolean
    Dim EntMode As Integer, IntLineSet As Integer, CurViewRow As Integer, StartLine As Integer, StartLinePur As Integer
    Dim PlusRate As Double, PlusRatePer As Double, Tag_No As Double, PC As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double

    Dim OrdStoneLine As Integer, CounterCode As Integer
    Dim b As String
    Dim StrEstimate As String, MetalCode As String, Certificate As String, BillType As String, PurCostPRG As String
    Dim Metal_code As Integer, StockTypeCode As Integer, ProCode As Integer, StoneLine As Integer
    ''' <summary>
    ''' A SqlDataReader such as RsCategory keeps its connection busy until it is closed. The same
    ''' connection cannot run another command while the reader is open unless multiple active result
    ''' sets are enabled.
    ''' </summary>
    Dim STax As Double, SCategoryCode As String, Purity As Double, RsCategory As SqlDataReader
    Dim Tax As Double, SalesCode As Double, STaxCode As Double, DiaStnSalesCode As Double, DiaStnSTaxCode As Double
    Dim CategoryCode As String, Wastage As Double, HM As Double, Mc As Double
    Dim r As Integer, FindResult As String, cuspurity As Double, SkChk As Boolean, DefaultWt As Double
    ''' <summary>
    ''' A command runs inside TRANS or MAINS only when its Transaction property is set to that
    ''' transaction. Each transaction ends when Commit or Rollback is called.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String, TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Public g As Short
    Dim CUSNO As Short, SkCon As String
    Dim PStrInsert As String, PStrColumn As String, edno As Double, cuscode As Double, Ecuscode As Double, ch As Integer, chk As Boolean
    ''' <summary>
    ''' Despite their prefix, StrSql and StrSqlT hold SqlCommand objects, not strings, while
    ''' StrColumn, StrInsert and their P variants are the string fields.
    ''' </summary>
    Dim StrSql As SqlCommand, StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean, ViewAddress As Boolean

End Class
