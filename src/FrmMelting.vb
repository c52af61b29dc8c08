' Holds the form's disposal logic, the controls whose events it can handle, and the class-level
' state shared by its code. Every Dim field is private to the class, and g is the only public one.
Imports System.Data.SqlClient
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmMelting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure MyBase.Dispose runs even if disposing the component container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call (disposing True), and is
            ' skipped when it was never created.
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
    ''' WithEvents lets Handles clauses attach to these controls. The two C1FlexGrid fields are
    ''' ComponentOne grids.
    ''' </summary>
    Friend WithEvents RadioOld As System.Windows.Forms.RadioButton
    Friend WithEvents TxtMelted As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TxtOldWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtOldItem As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents MsfOldItem As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTransferWeight As System.Windows.Forms.TextBox
    Friend WithEvents TxtTransferQty As System.Windows.Forms.TextBox
    Friend WithEvents MsfTransfer As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtTransferAmt As System.Windows.Forms.TextBox

    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim ViewShowTF As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim PrintName As String
    Dim MetalCode As String
    Dim LineCount As Integer
    Dim Currow As Integer
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' These are two separate SqlTransaction slots, and each is Nothing until assigned.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    ''' <summary>
    ''' A single As clause gives every name before it that type, so both of these are String and
    ''' each group below is Double.
    ''' </summary>
    Dim PStrInsert, PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim b As String
    Dim CAmt, CWt, CTotAmt, CTotWt As Double
    Dim DAmt, DWt, DTotAmt, DTotWt As Double
    ''' <summary>
    ''' All four flags are Boolean and start False.
    ''' </summary>
    Dim SavingsAllow, LoanAllow, DepositAllow, FinanceAllow As Boolean
End Class
