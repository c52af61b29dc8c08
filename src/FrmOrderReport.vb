' Declares a Windows Forms window's controls and the form-level state its handlers share, and
' releases the form's component container on disposal. The controls are date pickers, combo boxes,
' radio buttons, list views, grids, a print dialog with its print document, and a timer, all
' declared WithEvents so handlers can attach through Handles clauses. The plain fields below the
' controls keep values for the life of one form instance, starting at zero, Nothing or False.
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This call sits in Finally so the base form still releases its window handle and
            ' child controls even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DtpIssueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents RadioWOReady As System.Windows.Forms.RadioButton
    Friend WithEvents RadioReady As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOSmithReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithReceipt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithIssue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOSmithIssue As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWODelivered As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDelivered As System.Windows.Forms.RadioButton
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' This grid is a third-party C1FlexGrid, unlike the DataGridView controls declared further
    ''' down, so its events and API differ from the standard grids.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The print dialog and print document are separate objects, and a dialog's choices reach a
    ''' document only if the dialog's Document property is set to it.
    ''' </summary>
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The timer raises Tick on the UI thread only while Enabled is True, so its handler can touch
    ''' these controls directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtX As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtY As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents DataBal As System.Windows.Forms.DataGridView
    Friend WithEvents DataAll As System.Windows.Forms.DataGridView
    Friend WithEvents LstName As System.Windows.Forms.ListView
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents ChkOpening As System.Windows.Forms.CheckBox
    Friend WithEvents LstMetal As System.Windows.Forms.ListView
    Friend WithEvents LstProductGroup As System.Windows.Forms.ListView
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents LstSubProName As System.Windows.Forms.ListView
    Friend WithEvents LstProName As System.Windows.Forms.ListView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label

    ''' <summary>
    ''' These fields are instance state, so every handler in the partial class sees the same values
    ''' until the form is disposed.
    ''' </summary>
    Dim savCode As Double
    Dim r, K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction references stay Nothing until assigned, so code using them must check or
    ''' assign them first.
    ''' </summary>
    Dim TRANS, MAINS As SqlTransaction
    ''' <summary>
    ''' This is the only Public field here, so code outside the form can read or set it.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount, Currow, PagNo As Integer
    ''' <summary>
    ''' These Double totals start at zero for each new form and are not reset automatically between
    ''' reports.
    ''' </summary>
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode, Ecuscode As Double
    Dim TCusCode As String

    Dim Productfilter As String

    Dim StrStr As String
    Dim StrPass As Boolean
    Dim SchemeYear, SchemeWC As String
    Dim cond As Integer

    Dim b As String


    ''' <summary>
    ''' Boolean flags default to False until set.
    ''' </summary>
    Dim SmithIssue As Boolean
    Dim ViewState As Boolean

End Class
