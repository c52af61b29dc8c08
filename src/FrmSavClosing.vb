' Declares part of a Windows Forms form: its disposal logic, a few designer controls, and a region
' of class-level fields. Those fields include a SQL Server connection, two transactions, and many
' codes, amounts and flags. Because they are fields, they keep their values for the life of the
' form instance.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSavClosing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs if disposing the component
        ' container throws.
        Try
            ' Designer components are released only on an explicit Dispose call (disposing True)
            ' and only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base call releases the form itself, including its window handle and child
            ' controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any method declared with a Handles clause for these controls be wired to
    ''' their events automatically.
    ''' </summary>
    Friend WithEvents DataBranch As System.Windows.Forms.DataGridView
    Friend WithEvents ChkCash As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents CboStaff As System.Windows.Forms.ComboBox
    Friend WithEvents LblBonusWtApp As System.Windows.Forms.Label
    Friend WithEvents TxtTotalWtSAllow As System.Windows.Forms.TextBox

#Region "Declarations"
    Dim PrintRem As String
    Dim Messages As String
    Dim FixedScheme As String
    Dim TemplateID As String
    ''' <summary>
    ''' This connection is created along with the form, unlike the other reference-type fields,
    ''' which start as Nothing.
    ''' </summary>
    Dim BranchTranCon As New SqlConnection
    Dim FixedAmount As String
    Dim DrawScheme As String
    Dim StrCusName As String
    Dim StrCell As String
    Dim DiffAmtPrint As Boolean
    Dim DiffAmtSave As Boolean
    Dim BranchCon As Boolean
    Dim RestrictInterest As Boolean
    Dim OTPPass As Boolean
    Dim MaturityDateValid As Boolean
    Dim MaturityDate As String
    Dim JDate As String
    Dim BranchServer As String
    Dim BranchCompCode As String
    Dim BranchTranDB As String
    Dim BranchBackDB As String
    Dim MAturityDate1 As Date
    Dim RateAccess As Boolean
    Dim PictSavname As String
    Dim savCode As Double
    Dim StrCusCode As Double
    Dim SavCGSTRecCode As Double
    Dim SavCGSTPayCode As Double
    Dim SavGSTPercentage As Double
    Dim SavSGSTRecCode As Double
    Dim SavSGSTPayCode As Double
    Dim SavIGSTRecCode As Double
    Dim SavIGSTPayCode As Double
    Dim NewSavings As Boolean
    Dim SavbonusCode As Double
    Dim EstSchemecode As Long
    Dim CalcDay As Integer
    Dim EstSavNo As String
    Dim SavCloseCode As Double
    Dim ClosingMem As Boolean
    Dim SaveCloseNew As Boolean
    Dim cSchemeYear As String
    Dim cSchemeWC As String
    Dim cSchemeMetal As String
    Dim CbocSavNo As String
    Dim R As Integer
    Dim cuspurity As Double
    Dim Ins_Amount As Double
    Dim EntMode As Integer
    Dim BranchID As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields stay Nothing until a transaction is assigned to them.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    ''' <summary>
    ''' Public makes g the only field visible outside the class, since Dim at class level means
    ''' Private.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim SavMonth1 As Double
    Dim SavMonth As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim DrawIns As Integer
    Dim b As String
    Dim BonusAmt As Double
    Dim BonusWt As Double

#End Region

End Class
