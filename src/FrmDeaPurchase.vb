' Holds the designer-declared controls and the class-level state of a Windows Forms entry form.
' The form has party, branch, date, bill and weight inputs, two FlexGrid grids, a DataGridView and
' add, edit, save, delete and view buttons. The state fields hold running totals, print line
' counters, SQL transaction handles and edit-mode values. Dispose is the only code shown, and it
' tears down the designer's component container before the base form.
Imports System.Data.SqlClient
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDeaPurchase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' Components are released only when disposing is True, and only if the container was
            ' created, because the field stays Nothing until something assigns it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class call releases the form's own resources and must run last, after the
            ' child components are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls through Handles clauses, and the handlers
    ''' follow the control again if the field is reassigned.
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
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents CmbParty As ComboBox
    Friend WithEvents LstAddress As ListView
    Friend WithEvents Label2 As Label
    Friend WithEvents DtpBillDate As DateTimePicker
    Friend WithEvents DtpTranDate As DateTimePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label69 As Label
    Friend WithEvents TxtBillNo As TextBox
    Friend WithEvents TxtRecIssNo As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtOpeGWt As TextBox
    Friend WithEvents TxtCurWt As TextBox
    Friend WithEvents TxtCloWt As TextBox
    Friend WithEvents TableLayoutPanel5 As TableLayoutPanel
    ''' <summary>
    ''' Msf and MsfView are ComponentOne C1FlexGrid grids, declared separately from the standard
    ''' DataProducts grid.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtWeight As TextBox
    Friend WithEvents TxtPieces As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents CmbSubProduct As ComboBox
    Friend WithEvents CboStyle As ComboBox
    Friend WithEvents CboSize As ComboBox
    Friend WithEvents TxtTotalPcs As TextBox
    Friend WithEvents TxtTotalWt As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents CboBranch As ComboBox
    Friend WithEvents CboCashCounter As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents CboRecIss As ComboBox
    Friend WithEvents CboTrantype As ComboBox
    Friend WithEvents CboTaxType As ComboBox
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents CmbPartyv As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents DtpToDate As DateTimePicker
    Friend WithEvents DtpFrDate As DateTimePicker
    Friend WithEvents cmdExitV As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents TxtSearch As ComboBox
    Friend WithEvents DataProducts As DataGridView
    Friend WithEvents CmbProduct As ComboBox

    ''' <summary>
    ''' Dim at class level makes each of these fields Private, so every method of this partial class
    ''' shares them for as long as the form instance lives.
    ''' </summary>
    Dim IntLineSet As Integer
    Dim Productfilter As String
    Dim ProductfilterD As String
    Dim TaxBreakUpPrint As Boolean
    Dim IGST As Boolean
    Dim TaxArray() As String
    Dim PrnBranch As String
    Dim PrnHead As String
    Dim GSTNo As String 'FROM DB
    Dim CollectionTable As String

    'Added on 12/07/07
    Dim StrEstimate As String
    Dim ERDate As String

    ''' <summary>
    ''' Each Double total starts at 0 and keeps its value between calls until code resets it.
    ''' </summary>
    Dim TotAmountP As Double
    Dim TotPiecesP As Double
    Dim AmountP As Double
    Dim TaxP As Double

    Dim TotAmountB As Double
    Dim TotPiecesB As Double
    Dim AmountB As Double
    Dim TaxB As Double

    Dim TotQty As Double
    Dim TotWt As Double
    Dim TotMc As Double
    Dim TotPureWt As Double

    Dim TotAmountPB As Double
    Dim TotPiecesPB As Double
    Dim AmountPB As Double
    Dim TaxPB As Double

    Dim R As Integer

    Dim PrnLine As Integer
    Dim PrintedLine As Integer
    Dim PresentLine As Integer

    'TO make as Multi Branch
    Dim StockBranch As Integer
    Dim EBranch As Integer

    Dim SkChk As Boolean
    Dim DefaultWt As Double

    ''' <summary>
    ''' StrProjectCode and StrAgainstCode are declared as Double, so they hold numbers despite the
    ''' Str prefix.
    ''' </summary>
    Dim StrProjectCode As Double
    Dim StrAgainstCode As Double

    Dim OutStAmt As Double

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both SqlTransaction fields start as Nothing; because they are fields, one transaction can be
    ''' opened in one method and committed or rolled back in another.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim StoneLine As Integer
    Dim Tax As Double

    'Purchase, Sales, SalesTax Code
    Dim SalesCode As Double
    Dim STaxCode As Double

    Dim DiaStnSalesCode As Double
    Dim DiaStnSTaxCode As Double

    Dim EntMode As Integer
    Dim ERefno As Double
    Dim ELotNo As Double

    ''' <summary>
    ''' ERecIssNo is a Long, while ERefno and ELotNo are Doubles, so they differ in type.
    ''' </summary>
    Dim ERecIssNo As Long
    Dim EYearControl As String
    Dim ENode_Id As String
    Dim EBillNo As String
    Dim MetalType As String
    ''' <summary>
    ''' Until it is assigned, DateSessionDate holds the Date default, midnight on 1 January of year
    ''' 1.
    ''' </summary>
    Dim DateSessionDate As Date
End Class
