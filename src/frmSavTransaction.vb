' Part of a Windows Forms form class: it disposes the form's component container, declares a few
' text box, combo box and label controls, and holds a large set of form-level fields. The fields
' keep state across method calls within one instance: flags, numeric codes stored as Double,
' strings for messages and SQL text, two SQL transactions and a data reader. R1 is the only Shared
' field, so its value is common to every instance of the form.
Imports OBVITO.MainModule


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSavTransaction
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is still disposed even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose, where disposing is True, and
            ' is skipped when it is Nothing.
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
    ''' WithEvents lets methods in the class attach to these controls with Handles clauses, and
    ''' keeps working if the control object is replaced.
    ''' </summary>
    Friend WithEvents TxtCreditCardAmt As System.Windows.Forms.TextBox
    Friend WithEvents CboCreditCard As System.Windows.Forms.ComboBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents LblDubReason1 As System.Windows.Forms.Label
    Friend WithEvents Label243 As System.Windows.Forms.Label
    Friend WithEvents TxtCardDet As System.Windows.Forms.TextBox

    Dim RestrictAmountTF As Boolean
    Dim StartForm As Boolean
    Dim OTPPass As Boolean
    Dim TestPrint As Boolean
    Dim FixedAmount As String
    Dim Messages As String
    Dim PrnMaturityDates As String
    Dim Salutation As String
    Dim CellData As Boolean
    Dim JoinDate As Date
    Dim savCode As Double
    Dim SKTime As Double
    Dim SavCGSTRecCode As Double
    Dim SavCGSTPayCode As Double
    Dim SavGSTPercentage As Double
    Dim SavSGSTRecCode As Double
    Dim SavSGSTPayCode As Double
    Dim SavIGSTRecCode As Double
    Dim SavIGSTPayCode As Double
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
    Dim PrnCumAmounts As Double
    Dim AdvanceCode As Double
    Dim AdvanceAdjtChitCode As Double
    Dim AgName As String
    Dim ModePay As String
    Dim HandChequeNo As String
    Dim HandChequeDate As String
    Dim startodd As Boolean
    Dim CashCode As Double
    Dim R As Integer
    Dim CurPrint As Integer
    Dim CurPrints As Integer
    Dim Currow As Integer
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim MobileNo As String
    Dim CustomerName As String
    Dim StrInsert As String
    ''' <summary>
    ''' A transaction stored in a field is kept after the method that started it returns, so it can
    ''' be committed or rolled back in a later call.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Dim StrTotWt As Double
    Dim StrTotAmt As Double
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
    Dim Printformats As Integer
    Dim b As String
    Public Row As DataRow
    ''' <summary>
    ''' Unlike the instance fields above, one R1 value is shared by all open copies of this form.
    ''' </summary>
    Shared R1 As Integer
    Dim RsCus As SqlClient.SqlDataReader
End Class
