' Declares the controls of a Windows Forms window as WithEvents fields, along with class-level
' variables whose values last as long as the form instance. Dispose releases the designer's
' component container before handing off to the base Form. SqlClient is imported so the
' SqlTransaction fields can be typed without qualification.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base Form is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True), not from the
            ' finalizer, and only if the container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call runs last so the form's own resources are freed after its components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and
    ''' assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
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
    Friend WithEvents RadioWODelivered As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDelivered As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents TxtX As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtY As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label

    ''' <summary>
    ''' A Dim at class level is Private and starts at 0, Nothing or False, keeping its value between
    ''' event handler calls until the form is disposed.
    ''' </summary>
    Dim savCode As Double
    Dim r As Integer, K As Integer, cuspurity As Double
    Dim EntMode As Integer, SkChk As Boolean, DefaultWt As Double
    ''' <summary>
    ''' Both SqlTransaction fields start as Nothing, so any use must follow an assignment.
    ''' </summary>
    Dim StrColumn As String, StrInsert As String, TRANS As SqlTransaction, MAINS As SqlTransaction
    ''' <summary>
    ''' Unlike the Dim fields, g is Public, so other classes can read or set it through the form
    ''' instance; as a Short it holds -32768 to 32767.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount As Integer, Currow As Integer, PagNo As Integer
    ''' <summary>
    ''' These Double totals keep fractional amounts and weights rather than rounding to whole
    ''' numbers.
    ''' </summary>
    Dim CAmt As Double, CWt As Double, CTotAmt As Double, CTotWt As Double
    Dim DAmt As Double, DWt As Double, DTotAmt As Double, DTotWt As Double
    Dim SkCon As String, PStrInsert As String, PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double, Ecuscode As Double, TCusCode As String
    Dim StrPass As Boolean
    Dim SchemeYear As String, SchemeWC As String
    Dim cond As Integer, b As String, SmithIssue As Boolean
    Dim ViewState As Boolean
End Class
