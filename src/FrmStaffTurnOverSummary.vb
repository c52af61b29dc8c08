' Designer-generated partial declaration of a Windows form. It holds its controls as WithEvents
' fields (two date pickers, filter combo boxes, check boxes, radio buttons, a branch list, a
' C1FlexGrid, a chart and print dialogs), plus private working fields. Its Dispose override
' releases the designer component container before the base form cleanup.
Imports System.io
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes the base form's Dispose run even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call, when disposing is True,
            ' and only if the container was created; otherwise the Nothing check skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The disposing flag is passed through unchanged, so the base form releases its own
            ' resources in the same mode.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets event handlers attach to them through Handles clauses,
    ''' and rebinds those handlers if a field is reassigned.
    ''' </summary>
    Friend WithEvents TxtCusCode As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents CboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents CboStockType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ChkSR As System.Windows.Forms.CheckBox
    Friend WithEvents RadioProduct As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSalesMan As System.Windows.Forms.RadioButton
    Friend WithEvents TxtCount As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChkRefID As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These print dialogs use the System.Drawing.Printing types imported above.
    ''' </summary>
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CboWeight As System.Windows.Forms.ComboBox
    Friend WithEvents RadioStockGroup As System.Windows.Forms.RadioButton
    Friend WithEvents ChkHome As System.Windows.Forms.CheckBox
    Friend WithEvents CboPcs As System.Windows.Forms.ComboBox
    Friend WithEvents ChkBranch As System.Windows.Forms.CheckBox
    Friend WithEvents ChkSpl As System.Windows.Forms.CheckBox
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents ChkSalesIncentive As System.Windows.Forms.CheckBox
    Friend WithEvents ChkStaffDepartment As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Fields declared with Dim at class level are Private and start at their type defaults:
    ''' Integer 0, Boolean False, String Nothing.
    ''' </summary>
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

End Class
