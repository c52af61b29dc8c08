' Declares the form's state as plain fields: flags, customer, agent, payment and SMS values, SQL
' Server transaction and reader handles, and counters, each starting as Nothing, zero or False
' until assigned.
Imports System.Data.OleDb

Partial Public Class FrmGiftIssued
    Dim RestrictAmountTF As Boolean
    Dim JoinDate As Date
    Dim savCode As Double
    Dim SMSSendYN As Boolean
    Dim CustEmailID As String
    Dim ManualReceiptNo As Boolean
    ''' <summary>
    ''' Every SMS field is a String, so dates, times and port numbers kept here get no type
    ''' checking.
    ''' </summary>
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
    ''' Two transaction handles can be held at the same time.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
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
    Public Row As DataRow
    ''' <summary>
    ''' Because R1 is Shared, one value is common to every open instance of the form, unlike R.
    ''' </summary>
    Private Shared R1 As Integer
    ''' <summary>
    ''' A SqlDataReader keeps its connection busy until it is closed, so it must be closed before
    ''' that connection runs another command.
    ''' </summary>
    Dim RsCus As SqlClient.SqlDataReader
End Class
