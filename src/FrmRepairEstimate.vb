' Declares the designer-side part of a Windows Forms form: its disposal logic, its controls and
' the shared fields that the form's other methods use. The controls are two C1FlexGrid grids, a
' print document, file and print dialogs, three text boxes and four labels. The remaining fields
' are class-level state for printing totals, stock and rate details, SQL commands, readers and
' transactions. Because it is a partial class, these fields are visible to every member of
' FrmRepairEstimate.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO.Ports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRepairEstimate
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base form release its handle even if disposing the component
        ' container throws.
        Try
            ' When disposing is False, the call comes from the finalizer, so managed components
            ' are left alone. The container can also be Nothing if no designer components were
            ' created.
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
    ''' Because these fields are declared WithEvents, any handler written with a Handles clause is
    ''' attached each time the field is assigned.
    ''' </summary>
    Friend WithEvents cusflx As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents TxtRepairNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    ''' <summary>
    ''' Class-level Dim fields are private to the form and start as 0, Nothing or False until some
    ''' member assigns them.
    ''' </summary>
    Dim PrnAmount As Double, PrnTax As Double, PrnTotal As Double
    Dim PrnDiscount As Double, PrnRndOff As Double
    Dim TotSalesAmount As Double
    Dim TotPurchaseAmount As Double
    Dim PrnGRate As Double, PrnSRate As Double, PrnSGrsWt As Double
    Dim PrnSNetWt As Double, PrnSLessWt As Double, PrnSQty As Double
    Dim PrnPGrsWt As Double, PrnPNetWt As Double, PrnPLessWt As Double
    Dim PrnPQty As Double, SalManCod As Double, PrnRefNo As Double
    Dim PrnBillNo As String, PrnBillType As String, PrnYearControl As String
    Dim PrnBillDate As String, StrDueDate As String, GSTNO As String
    Dim TmpOrderNo As String, CurViewRow As Integer, StartLine As Integer
    Dim StrEstimate As String, LazerPrint As Boolean, SALES As Boolean
    Dim PURCHASE As Boolean, SalesP As Boolean, PurchaseP As Boolean
    Dim EntMode As Integer, IntLineSet As Integer
    Dim PlusRate As Double, PlusRatePer As Double, Tag_No As Double, PC As Double
    Dim ViewShowTF As Boolean, StrRateMode As Boolean, DateValid As Boolean, Print40col As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer, CounterCode As Integer
    Dim b As String
    Dim MetalCode As String, Certificate As String, BillType As String
    Dim PurCostPRG As String
    Dim Metal_code As Integer, StockTypeCode As Integer, ProCode As Integer
    Dim StoneLine As Integer, STax As Double, SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' While this reader is open, its connection cannot run another command unless multiple active
    ''' result sets are enabled.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    Dim Tax As Double
    Dim SalesCode As Double, STaxCode As Double
    Dim DiaStnSalesCode As Double, DiaStnSTaxCode As Double
    Dim CategoryCode As String, Wastage As Double, HM As Double, Mc As Double
    Dim r As Integer, FindResult As String, cuspurity As Double
    Dim SkChk As Boolean, DefaultWt As Double
    Dim StrColumn As String, StrInsert As String
    ''' <summary>
    ''' Any command run on a connection that has a pending transaction must have its Transaction
    ''' property set to that transaction.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Int16
    ''' <summary>
    ''' An Int16 holds only -32768 to 32767, so assigning a larger number throws an
    ''' OverflowException.
    ''' </summary>
    Dim CUSNO As Int16
    Private SkCon As String
    Dim PStrInsert As String, PStrColumn As String
    Dim edno As Double, cuscode As Double, Ecuscode As Double
    Dim ch As Integer, chk As Boolean
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand
    Dim rss As SqlDataReader
    Dim addressShow As Boolean, ViewAddress As Boolean

End Class
