' Declares the exchange form's controls and the form-level fields that hold its working state, and
' releases the designer's component container when the form is disposed. Importing
' System.Data.SqlClient lets the two SqlTransaction fields be declared by their short name.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmExchanging
     Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is released only on a managed Dispose call and only if it was created;
            ' a finalizer call, with disposing False, skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base Form still releases its own resources even if
            ' disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls' events, and Friend keeps them
    ''' reachable from code in the same assembly.
    ''' </summary>
    Friend WithEvents TxtExchangedAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents CboOld As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Both grids are C1FlexGrid controls from the C1.Win library, not standard Windows Forms
    ''' grids.
    ''' </summary>
    Friend WithEvents MsfMeltNo As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfShow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtAppAmount As System.Windows.Forms.TextBox
    Friend WithEvents TxtMDAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtMDWt As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

#Region "Variable Defienation"
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim ViewShowTF As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim PrintName As String
    Dim MetalCode As String
    Dim LineCount As Integer    ' To Load More than One Page
    Dim Currow As Integer       ' Used to Store the Row which we are editing
    Dim PagNo As Integer
    Dim tcuscode As Double
    Dim cuspurity As Double
    Dim StrPass As Boolean
    Dim EntMode As Integer        ' When Multiuser Then Stoing the Entry No In the database
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    ''' <summary>
    ''' Held at form level, so a transaction begun in one method stays reachable from others until
    ''' it is committed or rolled back.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Int16
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double        'To capture cuscode
    Dim Ecuscode As Double
    Dim b As String ' variable for storing FINYEAR
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    ''' <summary>
    ''' As VB initialises fields, these four flags start False until code sets them.
    ''' </summary>
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean

#End Region
End Class
