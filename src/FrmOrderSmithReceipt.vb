' Declares the controls and per-instance fields of a Windows Forms form that works against SQL
' Server through the SqlClient types it imports. Dispose releases the designer's component
' container before handing off to the base form. The controls are Friend WithEvents fields, so
' event handlers can attach to them with Handles clauses. The remaining fields are plain Dim
' declarations that hold amounts, weights, flags, codes and database objects for each form
' instance.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so managed objects are
            ' left alone. The container is Nothing when the designer created no components that
            ' need one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases its window handle and child controls here, so this must run
            ' on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend gives code anywhere in the assembly access to these controls. WithEvents lets any of
    ''' their events be handled declaratively.
    ''' </summary>
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label86 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' These flex grid fields are third-party grid controls rather than the standard DataGridView
    ''' declared further down.
    ''' </summary>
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
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtOrderNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim fields in a class are Private. Each new form instance starts with numeric fields at 0,
    ''' Boolean fields at False and String fields at Nothing.
    ''' </summary>
    Dim PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnAddWt, PrnRndOff, TotSalesAmount, TotPurchaseAmount, PrnGRate, PrnSRate As Double
    Dim PrnSGrsWt, PrnSNetWt, PrnSLessWt, PrnSQty As Double
    Dim PrnPGrsWt, PrnPNetWt, PrnPLessWt, PrnPQty, SalManCod, PrnRefNo As Double
    Dim PrnBillNo, PrnBillType, PrnYearControl, PrnBillDate, StrDueDate, GSTNO As String
    Dim CurViewRow, StartLine As Integer
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES, PURCHASE, Print40col, PurchaseP, SalesP As Boolean
    Dim AddressView As Boolean
    Dim EntMode, IntLineSet As Integer
    Dim PlusRate, PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    Dim StrEstimate As String
    Dim MetalCode, Certificate, BillType, PurCostPRG As String
    Dim Metal_code, StockTypeCode, ProCode As Integer
    Dim StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until it is closed, so a held reader must be
    ''' closed before that connection runs another command.
    ''' </summary>
    Dim RsCategory As SqlDataReader
    Dim Tax, SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage, HM, Mc As Double
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' A command sent on a connection with a pending SqlTransaction must have its Transaction
    ''' property set to that transaction, or the command fails.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    ''' <summary>
    ''' g is the only Public field, so it is the only one reachable from outside the assembly. As a
    ''' Short it is limited to -32768 through 32767.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon, PStrInsert, PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' These are SqlCommand objects despite the Str prefix; they are not SQL text strings.
    ''' </summary>
    Dim StrSql, StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
End Class
