' Declares part of a Windows Forms form: disposal of its designer component container, the
' controls it holds as WithEvents fields (a C1FlexGrid, date pickers, combo boxes, check boxes, a
' print document and dialog, a timer and a ListView), and form-level state fields. The SqlClient
' import supplies the SqlTransaction type used by two of those fields. Disposal frees the
' component container first, then the base form.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose (disposing True), and the
            ' Nothing check covers a container that was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on every path so the resources held by the base Form are always released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class bind directly to this grid's
    ''' events.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents lblCusName As System.Windows.Forms.Label
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LblBillDate As System.Windows.Forms.Label
    Friend WithEvents LblBillNo As System.Windows.Forms.Label
    Friend WithEvents LblProName As System.Windows.Forms.Label
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbLedger As System.Windows.Forms.ComboBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkClosing As System.Windows.Forms.CheckBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtX As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtY As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents ChkCategoryWise As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGrsWt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCategoryWiseOld As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkMetalWise As System.Windows.Forms.CheckBox
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkClosingPureWT As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite the Cbo prefix this is a ListView, so code using it must go through ListView members
    ''' such as Items rather than ComboBox ones.
    ''' </summary>
    Friend WithEvents CboBranch As System.Windows.Forms.ListView

    ''' <summary>
    ''' Class-level Dim fields are Private and keep their values between method calls for the form's
    ''' whole lifetime, unlike locals.
    ''' </summary>
    Dim savCode As Double
    Dim K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Each SqlTransaction is tied to the connection that began it and stays pending until
    ''' committed or rolled back.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' Public, so code outside the form can read or set it; Short limits it to −32768 to 32767.
    ''' </summary>
    Public g As Short
    Private CUSNO As Short
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Dim b As String
End Class
