' Designer half of a partial form class that declares the form's controls: list views for choosing
' products, branches, sizes, brands, designs, styles, colours, metals and stock groups, plus
' checkboxes, text boxes, a combo box, a date picker and two flex grids. Declaring them WithEvents
' lets handlers elsewhere in the class attach through Handles clauses. Dispose releases the
' designer's component container before the base form cleans up. The fields at the end hold SQL
' commands, two transactions, a data reader and working values that the instance's methods share.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose call, not during finalization,
            ' and the container may be Nothing when no component needed one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sitting in Finally, the base form is disposed even if releasing the components
            ' throws.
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
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents ChkMaxPcs As System.Windows.Forms.CheckBox
    Friend WithEvents ChkMinPcs As System.Windows.Forms.CheckBox
    Friend WithEvents LstStockGroup As System.Windows.Forms.ListView
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents LstProduct As System.Windows.Forms.ListView
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents ChkNewFormat As System.Windows.Forms.CheckBox
    Friend WithEvents ChkStock As System.Windows.Forms.CheckBox
    Friend WithEvents ChkOrder As System.Windows.Forms.CheckBox
    Friend WithEvents TxtValue As System.Windows.Forms.TextBox
    Friend WithEvents CboType As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LstMetal As System.Windows.Forms.ListView
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents chkProductBaseIncentive As System.Windows.Forms.CheckBox

    Dim RangeCode As Double
    Dim cuspurity As Double, EntMode As Integer, SkChk As Boolean, DefaultWt As Double
    Private StrColumn As String, StrInsert As String
    ''' <summary>
    ''' Two separate transaction fields let the form keep two transactions open at once on its
    ''' connections.
    ''' </summary>
    Private TRANS As SqlClient.SqlTransaction, MAINS As SqlClient.SqlTransaction
    Public g As Short
    Private CUSNO As Short, SkCon As String, PStrInsert As String, PStrColumn As String
    Dim edno As Double, cuscode As Double, Ecuscode As Double, ch As Integer, chk As Boolean
    Dim HoCon As Boolean, procode As String
    ''' <summary>
    ''' Both commands and the reader are instance fields, so whatever is assigned here stays in
    ''' place between method calls until it is replaced.
    ''' </summary>
    Private StrSql As SqlClient.SqlCommand, StrSqlT As SqlClient.SqlCommand
    Private rss As SqlClient.SqlDataReader
End Class
