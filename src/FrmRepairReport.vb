' Declares the controls and fields of a Windows Forms report screen and imports the SQL Server
' client types it uses. Dispose frees the designer's component container before the base form is
' disposed. The WithEvents controls let event handlers bind to them through Handles clauses. The
' form-level fields keep counters, totals, connection text and transactions for the life of the
' form instance rather than for a single call.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRepairReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components such as the timer are released only on an explicit dispose, not from a
            ' finalizer, and only when the designer has created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This is in Finally so the base form still releases its handle and child controls
            ' even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method of this class handle these controls' events through a Handles
    ''' clause, and assigning a new instance moves those handlers to it automatically.
    ''' </summary>
    Friend WithEvents RadioWODelivered As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents DtpIssueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioWOReady As System.Windows.Forms.RadioButton
    Friend WithEvents RadioReady As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOSmithReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithIssue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOSmithIssue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDelivered As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can use these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtX As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtY As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPL As System.Windows.Forms.CheckBox
    Friend WithEvents CboBranch As System.Windows.Forms.ListView

    Public g As Short
    Dim savCode As Double
    Dim CUSNO As Short
    Dim K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Both names take the String type from the single As clause.
    ''' </summary>
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' This is kept at form level so a transaction can outlive the method that starts it, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    ''' <summary>
    ''' These Double accumulators start at zero with each new form instance and keep their values
    ''' between calls until they are reset.
    ''' </summary>
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String 'INSERT STRING
    Dim PStrColumn As String 'COLUMN STRING
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String
    Private StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Dim b As String
    Dim SmithIssue As Boolean
    Dim ViewState As Boolean
End Class
