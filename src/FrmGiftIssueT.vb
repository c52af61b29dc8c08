' The Windows Forms designer part of the gift-issue form: it declares the form's controls with
' WithEvents and a set of form-level fields, and overrides Dispose so the designer's component
' container is released along with the form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the component
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose, not during finalization, and
            ' only if the designer created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form then releases its window handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents TxtPieces As System.Windows.Forms.TextBox
    Friend WithEvents PanelSavMast As System.Windows.Forms.GroupBox
    Friend WithEvents TxtTagNo As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotGiftValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtGiftQty As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LstGift As System.Windows.Forms.ListView
    Friend WithEvents CmbSubProduct As System.Windows.Forms.ComboBox
    Friend WithEvents CmbProduct As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtTop As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ChkSummary As System.Windows.Forms.CheckBox
    Friend WithEvents TxtNoIns As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label

    ''' <summary>
    ''' These form-level fields keep their values for as long as this form instance lives, so they
    ''' persist between event handlers.
    ''' </summary>
    Dim RestrictAmountTF As Boolean
    Dim JoinDate As Date
    Dim savCode As Double

    Dim SMSSendYN As Boolean
    Dim CustEmailID As String
    Dim ManualReceiptNo As Boolean

    Dim SmsDatabase As String
    Dim SmsTable As String
    Dim SmsMobileNo As String
    Dim SmsInsertDate As String
    Dim SmsCuscode As String
    Dim SmsMessages As String
    Dim SmsSend As String
    Dim SmsPortNoS As String
    Dim SmsInsertTime As String


    Dim STRUPDATE As String
    Dim savPath As String

    Dim agcode As Double
    Dim AgName As String
    Dim ModePay As String
    Dim HandChequeNo As String
    Dim HandChequeDate As String
    Dim startodd As Boolean

    Dim CashCode As Double
    Dim R As Integer
    Dim CurPrint As Integer
    Dim Currow As Integer
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' A SqlTransaction field stays bound to its connection until it is committed or rolled back.
    ''' </summary>
    Dim TRANS As SqlTransaction
    Dim MAINS As SqlTransaction
    Dim StrTotWt As Double
    Dim HomePassBook As Boolean
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String

    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim tcuscode As Double
    Dim StrPass As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim SchemeMetal As String
    Dim cond As Integer
    Dim b As String
    ''' <summary>
    ''' Row is Public, unlike most fields here, so code outside the form can read or replace it.
    ''' </summary>
    Public Row As DataRow
    ''' <summary>
    ''' Being Shared, R1 holds one value for every instance of this form, not one per form.
    ''' </summary>
    Private Shared R1 As Integer
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy until the reader is closed.
    ''' </summary>
    Dim RsCus As SqlDataReader
End Class
