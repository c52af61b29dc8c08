' Designer-generated partial class for a Windows Forms form that declares its child controls and a
' set of private state fields. The controls include combo boxes, date pickers, radio buttons,
' check boxes, text boxes, panels, a ListView, a chart and a C1FlexGrid. The form's Dispose
' override releases the designer's component container before handing off to the base Form, so
' container-owned components are freed along with the window. The private fields get no values
' here.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms.DataVisualization.Charting

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCustomerTurnOverSummary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs, and the form's own resources are
        ' released, even if disposing the component container throws.
        Try
            ' The container is disposed only on an explicit Dispose call (disposing True), not
            ' during finalization; it stays Nothing when the designer created no container-owned
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same disposing flag lets the base Form choose between a managed or a
            ' finalizer-only cleanup path.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the class attach event handlers to these controls, and
    ''' Friend makes them reachable from elsewhere in the assembly.
    ''' </summary>
    Friend WithEvents CboStockType As System.Windows.Forms.ComboBox
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ChkSR As System.Windows.Forms.CheckBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents RadioCity As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCustomer As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStockGroup As System.Windows.Forms.RadioButton
    Friend WithEvents TxtCount As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RadioMetal As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDate As System.Windows.Forms.RadioButton
    Friend WithEvents CboCity As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RadioCityProduct As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChkAmount As System.Windows.Forms.CheckBox
    Friend WithEvents ChkWeight As System.Windows.Forms.CheckBox
    Friend WithEvents ChkNoOfBills As System.Windows.Forms.CheckBox
    Friend WithEvents RadioMonthWithProduct As System.Windows.Forms.RadioButton
    Friend WithEvents RadioMonth As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Despite the Cbo prefix this control is a ListView, so code using it works with ListView
    ''' items rather than a combo box selection.
    ''' </summary>
    Friend WithEvents CboProduct As System.Windows.Forms.ListView
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtAgeTo As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgeFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioProduct As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' With no initializers, these fields start at the language defaults: 0 for Integer, False for
    ''' Boolean and Nothing for String.
    ''' </summary>
    Private RowSet As Integer
    Private DataFind As Boolean
    Private StrPass As Boolean
    Private b As String
    Private EntMode As Integer
    Private SkCon As String
    Private StrColumn As String
    Private StrInsert As String
    Private BooBranch As Boolean
    Private BooPCounter As Boolean
    Private BooProName As Boolean
    Private BooSubProName As Boolean
    Private BooTagtype As Boolean

End Class
