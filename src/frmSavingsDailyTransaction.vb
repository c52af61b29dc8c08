' Partial form class holding the designer-side declarations: its child controls (date pickers,
' check boxes, radio buttons, list views, combo boxes, a C1FlexGrid, a print document and dialog,
' two timers) and private fields for numeric totals, counters, strings and two SqlTransaction
' references. Dispose frees the designer's components container and then hands off to the base
' Form. Option Strict Off permits late binding and implicit narrowing conversions anywhere in this
' class.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally ensures the base Form is disposed even if disposing the container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so the managed container
            ' is left alone; it can also be Nothing if no component needed a container.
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
    ''' WithEvents lets methods attach to these controls' events through Handles clauses, and Friend
    ''' exposes them to the rest of the assembly.
    ''' </summary>
    Friend WithEvents ChkDetails As System.Windows.Forms.CheckBox
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents LblDateTime As System.Windows.Forms.Label
    Friend WithEvents LblUserName As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkWeight As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LblTrans As System.Windows.Forms.Label
    Friend WithEvents CboScheme As System.Windows.Forms.ListView
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents CboBranch As System.Windows.Forms.ListView
    Friend WithEvents FrameMain As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkBranchSavingsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNewSavingsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ChkPending As System.Windows.Forms.CheckBox
    Friend WithEvents RadioWOFinishedInstallment As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFinishedInstallment As System.Windows.Forms.RadioButton
    Friend WithEvents RadioALL As System.Windows.Forms.RadioButton
    Friend WithEvents ChkJoinDate As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DtpCalcDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CmbAgent As System.Windows.Forms.ComboBox
    Friend WithEvents CboAgentStaff As System.Windows.Forms.ComboBox

    Dim savCode As Double

#Region "New Code for Saving Defaultwt "
    Dim R As Integer
    Dim K As Integer
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
#End Region

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Held as fields, so a transaction begun in one method stays reachable from another until it
    ''' is committed or rolled back.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Public g As Short
    Dim CUSNO As Short
    ''' <summary>
    ''' These Integer fields start at zero per form instance and keep their last values unless reset
    ''' before reuse.
    ''' </summary>
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    ''' <summary>
    ''' Double accumulators start at 0.0 and likewise carry over between uses on the same instance
    ''' unless cleared.
    ''' </summary>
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
