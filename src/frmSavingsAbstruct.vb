' The designer half of a Windows Forms report form. It declares the form's controls and the
' form-wide variables its methods share. The controls are date pickers, scheme and branch list
' views, agent combo boxes, filter check boxes and radio buttons, a flex grid, and print
' components. Controls are declared WithEvents so that Handles clauses can bind to their events.
' Dispose frees the designer's component container and then lets the base form finish its own
' cleanup.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base Form's Dispose run even if freeing the component
        ' container throws.
        Try
            ' Components are freed only on an explicit dispose, when disposing is True; during
            ' finalization the container is skipped. The Nothing check covers a form that never
            ' created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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
    Friend WithEvents ChkAbstruct As System.Windows.Forms.CheckBox
    Friend WithEvents LstRecdType As System.Windows.Forms.ListView
    Friend WithEvents ChkNew As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtNo_Ins As System.Windows.Forms.TextBox
    Friend WithEvents CboEqual As System.Windows.Forms.ComboBox
    Friend WithEvents ChkAgentStaffReport As System.Windows.Forms.CheckBox
    Friend WithEvents FrameAgentStaffReport As System.Windows.Forms.Panel

    ''' <summary>
    ''' These private fields start at VB defaults until assigned: 0 for numbers, False for Booleans
    ''' and Nothing for strings and transactions.
    ''' </summary>
    Dim savCode As Double
    ''' <summary>
    ''' One As clause covers every name before it, so R and K are both Integer.
    ''' </summary>
    Dim R, K As Integer
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction references live at form level, so they outlive any single method call and
    ''' stay Nothing until assigned.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Apart from the Friend controls, g is the only member here that is reachable from outside
    ''' this class.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim LineCount, Currow As Integer
    Dim PagNo As Integer
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    ''' <summary>
    ''' All four names share the one As Double clause, so each is a Double.
    ''' </summary>
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    ''' <summary>
    ''' edno, cuscode and Ecuscode are all Double under the single As clause, while TCusCode below
    ''' is a String.
    ''' </summary>
    Dim edno, cuscode, Ecuscode As Double
    Dim TCusCode As String
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Dim b As String

End Class
