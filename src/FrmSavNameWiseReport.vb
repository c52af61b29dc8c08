' Declares part of a Windows form class. Its Dispose override releases the designer's component
' container, and the class holds event-bound controls plus numeric, string, flag and SQL
' transaction fields shared by its members.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even when disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and the Nothing check covers a container that was never created.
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
    ''' WithEvents lets Handles clauses in the class bind to these controls' events.
    ''' </summary>
    Friend WithEvents TxtBetweenDates As System.Windows.Forms.TextBox
    Friend WithEvents LstAgent As System.Windows.Forms.ListView
    Friend WithEvents CboEqual As System.Windows.Forms.ComboBox
    Friend WithEvents ChkAreaWise As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPreYearAbstructCompare As System.Windows.Forms.CheckBox
    Friend WithEvents chkWOMaturity As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Dim at class level makes these fields Private; numerics start at 0, strings at Nothing and
    ''' Booleans at False until assigned.
    ''' </summary>
    Dim TAgentCode As String
    Dim SavCode As Double
    Dim LazPrint As Boolean
    Dim PrintName As String
    Dim R As Integer
    Dim K As Integer
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    Dim TRANS, MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' Public, so unlike the Private and Dim fields, g can be read and set from outside the form.
    ''' </summary>
    Public g As Short
    Private CUSNO As Short
    Private LineCount As Integer
    Private Currow As Integer
    Private PagNo As Integer
    Private camt As Double
    Private CWt As Double
    Private CTotAmt As Double
    Private CTotWt As Double


    Private DAmt As Double
    Private DWt As Double
    Private DTotAmt As Double
    Private DTotWt As Double
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim StrSavNoP As String

    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim TCusCode As String

    Dim StrPass As Boolean
    Dim PrintAdd As Boolean
    Dim PrintAdd1 As Boolean
    Dim SchemeYear As String
    Dim SchemeWC As String
    Dim cond As Integer
    Dim b As String


    Dim SavAdvRecAcCode As Double

End Class
