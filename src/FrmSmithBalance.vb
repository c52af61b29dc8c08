' Declares the controls and instance state of a Windows Forms window, with designer-style disposal
' of its component container. The window holds a grid, option checkboxes, combo boxes, a pair of
' date pickers, labels and text boxes, and print and timer components. The remaining fields are
' plain values, strings and two SQL transactions kept on the instance. Methods of this partial
' class share them for the form's lifetime instead of passing them as arguments.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on an explicit Dispose, where disposing is True, and
            ' not during finalization, when managed objects may already be gone. The Nothing check
            ' covers a form whose designer added no container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still releases its handle and child controls
            ' if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these objects' events through Handles clauses. Assigning a
    ''' new object to such a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtAmount As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkClosingPureWT As System.Windows.Forms.CheckBox
    Friend WithEvents CboTranType As System.Windows.Forms.ComboBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ChkMetalWise As System.Windows.Forms.CheckBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents ChkCategoryWiseOld As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGrsWt As System.Windows.Forms.CheckBox
    Friend WithEvents ChkCategoryWise As System.Windows.Forms.CheckBox
    Friend WithEvents ChkTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmbLedger As System.Windows.Forms.ComboBox
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChkClosing As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents TxtX As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents imgFish As System.Windows.Forms.PictureBox
    Friend WithEvents TxtY As System.Windows.Forms.TextBox
    Friend WithEvents TxtAmount1 As System.Windows.Forms.TextBox
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents lblCusName As System.Windows.Forms.Label
    Friend WithEvents lblRemarks As System.Windows.Forms.Label
    Friend WithEvents LblBillDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LblBillNo As System.Windows.Forms.Label
    Friend WithEvents LblProName As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label

    Private savCode As Double
    Dim r As Integer
    Dim K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Held as fields, transactions outlive a single method call. Each one stays tied to the
    ''' connection that began it until Commit or Rollback ends it.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount As Integer, Currow As Integer, PagNo As Integer

    ''' <summary>
    ''' These Double fields start at zero and keep their values between calls, so any accumulation
    ''' carries over unless reset.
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
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Private cond As Integer
    Private b As String
End Class
