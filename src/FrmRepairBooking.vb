' Holds the designer half of a form class. It declares the form's controls and a large set of
' form-level fields: money and weight totals, flags, codes, text values, and SQL Server command,
' reader and transaction objects. Those fields keep their values between method calls for as long
' as the form exists. The Dispose override releases the designer's component container before the
' base form cleans up.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Management
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization.
            ' The Nothing check covers a form whose designer created no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on every path, so the form always finishes its own cleanup.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' There are two separate PrintDocument components, each with its own page setup and print
    ''' events.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents cusflx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboWork As System.Windows.Forms.ComboBox
    Friend WithEvents SKPrint1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PhotoPicture1 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtPrintFormat As System.Windows.Forms.TextBox
    Friend WithEvents PhotoPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents cmdNewAddress As System.Windows.Forms.Button
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label

    ''' <summary>
    ''' These Double fields start at 0. They keep their values between calls until code resets them.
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
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, until they are assigned.
    ''' </summary>
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim OrderNo As String
    Dim OrderType As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim CurViewRow As Integer
    Dim StartLine As Integer
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Dim LazerPrint As Boolean
    Dim SALES As Boolean
    Dim PURCHASE As Boolean
    Dim Print40col As Boolean
    Dim PurchaseP As Boolean
    Dim SalesP As Boolean
    Dim AddressView As Boolean
    Dim EntMode As Int32
    Dim IntLineSet As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim OAppValue As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    Dim StrEstimate As String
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
    ''' A SqlDataReader held at form level keeps its connection busy until it is closed. Without
    ''' multiple active result sets, no other command can run on that connection in the meantime.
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
    ''' When a connection has a pending local transaction, each command run on it must have its
    ''' Transaction property set to that transaction.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' g is the only public field here; the others are private to the form. As an Int16 it holds
    ''' -32768 to 32767.
    ''' </summary>
    Public g As Int16

    ''' <summary>
    ''' Under VB's default overflow checking, assigning a value above 32767 to this Int16 throws an
    ''' OverflowException.
    ''' </summary>
    Dim CUSNO As Int16

    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' Command fields shared across the form keep whatever CommandText and parameters they were
    ''' last given.
    ''' </summary>
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean
End Class
