Imports System
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.OleDb
Imports OBVITO.FrmDataTransfer
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmComplementoryIssue
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LstAddress As System.Windows.Forms.ListBox
    Friend WithEvents TxtNames As System.Windows.Forms.TextBox
    Friend WithEvents TxtCell As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid

    Dim RestrictAmountTF As Boolean
    ''' <summary>
    ''' Declared without an As clause, so the field is typed Object and operations on it are late
    ''' bound.
    ''' </summary>
    Dim ComplementStockCategoryRep = "N"
    Dim StrNonTag As String = ""
    ''' <summary>
    ''' Holds Date.MinValue until assigned.
    ''' </summary>
    Dim JoinDate As Date
    Dim savCode As Double 'update For SMS
    Dim SMSSendYN As Boolean 'update For SMS
    Dim CustEmailID As String

    Dim ManualReceiptNo As Boolean

    Dim SmsDatabase As String 'update For SMS
    Dim SmsTable As String 'update For SMS
    Dim SmsMobileNo As String 'update For SMS
    Dim SmsInsertDate As String 'update For SMS
    Dim SmsCuscode As String 'update For SMS
    Dim SmsMessages As String    'update For SMS
    Dim SmsSend As String 'update For SMS
    Dim SmsPortNoS As String 'update For SMS
    Dim SmsInsertTime As String 'update For SMS

    Dim STRUPDATE As String

    Dim savPath As String 'update For SMS

    Dim agcode As Double
    Dim AgName As String
    Dim ModePay As String   'update For SMS
    Dim HandChequeNo As String 'update For SMS
    Dim HandChequeDate As String 'update For SMS
    Dim startodd As Boolean
    Dim CashCode As Double
    Dim R As Integer
    Dim CurPrint As Integer
    Dim Currow As Integer
    Dim cuspurity As Double = 0
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both names share the one As clause, so each is a SqlTransaction. A SqlTransaction covers
    ''' only SqlClient commands on its own connection and cannot include work done through the OleDb
    ''' connection Con.
    ''' </summary>
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    ''' <summary>
    ''' Short holds only -32,768 to 32,767; a larger value overflows on assignment.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    ''' <summary>
    ''' Codes held as Double are exact only for whole numbers up to 9,007,199,254,740,992; larger
    ''' values lose digits.
    ''' </summary>
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean

    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim b As String

    ''' <summary>
    ''' Each form instance creates its own connection, adapter, command builder and table; none are
    ''' shared between instances.
    ''' </summary>
    ' Not made here: this screen never uses them, and Mono's OleDb cannot make a connection or
    ' a command builder (it throws, and so does the finalizer of the half-made object).
    Public Con As OleDb.OleDbConnection
    Public Ada1 As New OleDb.OleDbDataAdapter
    Public cmd1 As OleDb.OleDbCommandBuilder
    Public Dt1 As New DataTable
    Public Row As DataRow

    ''' <summary>
    ''' Shared, so one value serves every instance of this form and keeps its value after a form
    ''' closes and another opens.
    ''' </summary>
    Private Shared R1 As Integer
    ''' <summary>
    ''' While a SqlDataReader is open, its connection cannot run other commands unless multiple
    ''' active result sets are enabled, so close it before the next command on that connection.
    ''' </summary>
    Dim RsCus As System.Data.SqlClient.SqlDataReader

    ''' <summary>
    ''' InitializeComponent creates the controls, and assigning them to the WithEvents fields
    ''' connects their Handles clauses, so no control may be used before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
