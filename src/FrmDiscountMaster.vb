' Holds the designer-generated half of the discount form: the control fields, declared WithEvents
' so Handles clauses can bind to them, plus form-level fields that any method of the class can
' share. Dispose releases the designer's component container and then the base form.
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the components
        ' throws.
        Try
            ' The components are released only on an explicit Dispose, not from the finalizer; the
            ' container stays Nothing when the designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LstSubProduct As System.Windows.Forms.ListView
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents TxtRange As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LstDesigner As System.Windows.Forms.ListView
    Friend WithEvents LstSize As System.Windows.Forms.ListView
    Friend WithEvents LstBrand As System.Windows.Forms.ListView
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents LstDesign As System.Windows.Forms.ListView
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents LstStyle As System.Windows.Forms.ListView
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LstColour As System.Windows.Forms.ListView
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    ''' <summary>
    ''' Msf and MsfReport are C1FlexGrid grids, not standard WinForms controls.
    ''' </summary>
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkMaxPcs As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMinPcs As System.Windows.Forms.CheckBox
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents CboDisc As System.Windows.Forms.ComboBox
    Friend WithEvents LstProduct As System.Windows.Forms.ListView
    Friend WithEvents Label30 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes these fields Private; they start at 0, False or Nothing until a
    ''' method assigns them.
    ''' </summary>
    Dim RangeCode As Double
    Dim cuspurity As Double
    Dim EntMode As Integer
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields stay Nothing until assigned, and they persist between calls for as
    ''' long as the form lives.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' g is the only Public field here, so code outside the form can read or set it.
    ''' </summary>
    Public g As Short
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim procode As String


    ''' <summary>
    ''' Despite the Str prefix, these hold SqlCommand objects, not SQL text.
    ''' </summary>
    Dim StrSql As SqlCommand
    Dim StrSqlT As SqlCommand

    Dim rss As SqlDataReader
End Class
