' Declares the controls and form-level state of a Windows Forms window, and cleans up its designer
' components when it is disposed. The SqlClient import supplies the SqlTransaction type used by
' two of the fields.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSeperating
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' Components are released only when disposing is True, and only if the container was
            ' created.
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
    ''' WithEvents lets these controls' events be handled through Handles clauses.
    ''' </summary>
    Friend WithEvents ChkDateFilter As System.Windows.Forms.CheckBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Class-level Dim fields are Private and start at Nothing, False or zero.
    ''' </summary>
    Dim StrColumn As String
    Dim StrDates As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim ViewShowTF As Boolean
    Dim BranchCon As Boolean
    Dim FormLoaded As Boolean
    Dim Saved As Boolean
    Dim SavCode As Double
    Dim FinanceCode As Double
    Dim r As Integer
    Dim PrintName As String
    Dim MetalCode As String
    Private LineCount As Integer
    Private Currow As Integer
    Private PagNo As Integer
    Private tcuscode As Double
    Private cuspurity As Double
    Private StrPass As Boolean
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim TRANS As SqlTransaction
    Private MAINS As SqlTransaction
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    ''' <summary>
    ''' Both names on this line are String.
    ''' </summary>
    Dim PStrInsert, PStrColumn As String
    ''' <summary>
    ''' All three names are Double.
    ''' </summary>
    Dim edno, cuscode, Ecuscode As Double
    Dim b As String
    ''' <summary>
    ''' All eight names are Double.
    ''' </summary>
    Dim CAmt, CWt, CTotAmt, CTotWt, DAmt, DWt, DTotAmt, DTotWt As Double
    Dim SavingsAllow As Boolean
    Dim LoanAllow As Boolean
    Dim DepositAllow As Boolean
    Dim FinanceAllow As Boolean
    Dim TagedViewTF As Boolean
End Class
