' Declares the designer-managed half of a Windows Forms window: the disposal override, the
' controls it lays out, and private fields that the rest of the class shares. The controls include
' panels, table layouts, two C1FlexGrid grids, a DataGridView, date pickers, combo boxes, text
' boxes and buttons. They are declared Friend WithEvents, so handler methods elsewhere in the
' partial class can bind to them with Handles clauses. The SqlClient import supplies the
' SqlTransaction type for two of the fields. The remaining fields are counters, flags, strings,
' numbers and a date, kept at form level so their values persist between event handlers.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDeaSales
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally ensures MyBase.Dispose runs, releasing the window handle and child
        ' controls, even if disposing the component container throws.
        Try
            ' Components are released only when disposing is True, meaning an explicit Dispose
            ' call; on the finalizer path, managed objects may already be collected and must not
            ' be touched. Nothing is done if the container was never created.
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
    ''' WithEvents lets handler methods attach with Handles clauses, and assigning a new control to
    ''' one of these fields moves those handlers onto the new instance. Friend scope also exposes
    ''' each control to other code in the same assembly.
    ''' </summary>
    Friend WithEvents Frame1 As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdView As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TxtBillNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtOpeGWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCurWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCloWt As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Msf and MsfView are C1FlexGrid grids rather than standard WinForms controls, so the project
    ''' must reference the C1 assembly for this form to compile.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents TxtTotalPcs As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalWt As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CboRecIss As System.Windows.Forms.ComboBox
    Friend WithEvents CboTrantype As System.Windows.Forms.ComboBox
    Friend WithEvents CboTaxType As System.Windows.Forms.ComboBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdExitV As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CmbPartyv As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TxtSearch As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents DataProducts As System.Windows.Forms.DataGridView

    ''' <summary>
    ''' Fields from here down are not controls. They hold form-level state that lives until the form
    ''' is disposed.
    ''' </summary>
    Private IntLineSet As Integer
    ''' <summary>
    ''' In VB, one As clause applies to every name listed before it, so both filters are String. The
    ''' same holds for each grouped Double and String declaration below.
    ''' </summary>
    Private Productfilter, ProductfilterD As String
    Private TaxBreakUpPrint As Boolean
    Private IGST As Boolean
    Private TaxArray As String()

    Private PrnBranch, PrnHead, GSTNo, CollectionTable, StrEstimate, ERDate As String
    Private TotAmountP, TotPiecesP, AmountP, TaxP As Double
    Private TotAmountB, TotPiecesB, AmountB, TaxB As Double
    Private TotQty, TotWt, TotMc, TotPureWt As Double
    Private TotAmountPB, TotPiecesPB, AmountPB, TaxPB As Double
    Private R As Integer
    Private PrnLine As Integer
    Private PrintedLine As Integer
    Private PresentLine As Integer
    Private StockBranch As Integer
    Private EBranch As Integer
    Private SkChk As Boolean
    ''' <summary>
    ''' All four fields are Double, including the two with a Str prefix, so they cannot hold text.
    ''' </summary>
    Private DefaultWt, StrProjectCode, StrAgainstCode, OutStAmt As Double
    Private StrColumn, StrInsert As String
    ''' <summary>
    ''' These SqlTransaction fields are why SqlClient is imported. Keeping them at form level lets a
    ''' transaction begun in one method be committed or rolled back in another.
    ''' </summary>
    Private TRANS As SqlTransaction, MAINS As SqlTransaction
    ''' <summary>
    ''' At class level, Dim declares a Private field, the same as the Private lines around it.
    ''' </summary>
    Dim StoneLine As Integer
    Dim Tax As Double
    Dim SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double

    Private EntMode As Integer
    Private ERefno As Double
    Private ELotNo As Double
    ''' <summary>
    ''' ERecIssNo is Long while ERefno and ELotNo are Double, so assigning between them rounds away
    ''' any fractional part.
    ''' </summary>
    Private ERecIssNo As Long
    Private EYearControl, ENode_Id, EBillNo As String
    Private MetalType As String
    Private DateSessionDate As Date
End Class
