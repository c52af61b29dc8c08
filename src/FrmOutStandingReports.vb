' Declares a reporting form: its constructor, its disposal and the WithEvents controls for filter
' selection, result grids, printing and file dialogs. It also declares private instance fields
' that keep totals, flags, transactions and entry state for the life of each form instance. The
' constructor has to build the controls before any of them can be used.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent creates and lays out the controls; until it runs, every WithEvents field
    ''' below is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base disposal even if releasing the components container
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing is True), not from
            ' the finalizer path. The container may be Nothing when the form holds no
            ' container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its own resources here, whichever way the Try block ends.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents ChkRange As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Five C1FlexGrid fields are declared (Msf, MsfDetail, MsfRange, MsfTrans, MsfDetailExcel);
    ''' WithEvents lets Handles clauses bind to their events.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents RadioDays As System.Windows.Forms.RadioButton
    Friend WithEvents RadioName As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MsfDetail As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfRange As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfTrans As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Printing goes through one PrintDocument, shared by the preview dialog and the print dialog.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintPreviewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents MsfDetailExcel As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboDays As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CboProject As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboAmt As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkOrder As System.Windows.Forms.CheckBox
    Friend WithEvents CboMSME As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' Fields declared with Dim at class level are private to each instance and keep their values
    ''' between event calls.
    ''' </summary>
    Dim RecTotal As Double
    Dim R As Integer

    Dim SkChk As Boolean

    Dim DefaultWt As Double

    Dim StrColumn As String
    Dim StrInsert As String

    ''' <summary>
    ''' Both SqlTransaction fields start as Nothing until one is assigned.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction

    Dim PrnRno As Integer = 0

    Dim EntMode As Integer
    ''' <summary>
    ''' Each name in these combined declarations takes the type written after it, not the first type
    ''' on the line.
    ''' </summary>
    Dim EReceiptNo As Long, EYearNo As String, ERefNo As Double
    Dim StartRno As Double, ViewState As Boolean

End Class
