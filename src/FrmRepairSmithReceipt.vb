' Declares the designer-managed half of a partial form: the WithEvents controls (text boxes, combo
' boxes, date pickers, radio buttons, two C1FlexGrid kinds of grid plus DataGridViews, a timer,
' and print, open and save dialogs) and the class-level variables that hold running totals, modes,
' codes and database objects between event handlers. Dispose is the only method. It releases the
' designer's component container before handing off to the base Form, so whatever the container
' owns is freed exactly once when the form is disposed explicitly.
Imports C1.Win.C1FlexGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRepairSmithReceipt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form cleanup still runs even if disposing the
        ' component container throws.
        Try
            ' Components are only released on an explicit Dispose (disposing True), not during
            ' finalization. The Nothing check covers a form whose designer added no
            ' container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Called last so the base Form tears down its window handle and child controls after
            ' this class's own resources are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods bind to these controls' events with a Handles clause.
    ''' Reassigning one of these fields moves those handlers over to the new control instance.
    ''' </summary>
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents TxtOpWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdReSet As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' C1FlexGrid comes from the ComponentOne library imported above, while DataColl and
    ''' DataSalView further down use the standard WinForms DataGridView.
    ''' </summary>
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtApCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DtpBillDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtEstTime As System.Windows.Forms.TextBox
    Friend WithEvents TxtStaffName As System.Windows.Forms.TextBox
    Friend WithEvents TxtRecIssNo As System.Windows.Forms.TextBox
    Friend WithEvents RadioShow As System.Windows.Forms.RadioButton
    Friend WithEvents RadioModify As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNew As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRepairNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    ''' <summary>
    ''' A plain Dim at class level makes a field Private. Numeric fields start at 0, Booleans at
    ''' False, and String and object fields at Nothing until code assigns them.
    ''' </summary>
    Dim PrnAmount As Double, PrnTax As Double, PrnTotal As Double, PrnDiscount As Double
    Dim PrnAddWt As Double, PrnRndOff As Double, TotSalesAmount As Double, TotPurchaseAmount As Double
    Dim PrnGRate As Double
    Dim PrnSRate As Double, PrnSGrsWt As Double, PrnSNetWt As Double, PrnSLessWt As Double, PrnSQty As Double
    Dim PrnPGrsWt As Double, PrnPNetWt As Double, PrnPLessWt As Double, PrnPQty As Double
    Dim SalManCod As Double
    Dim PrnRefNo As Double
    Dim PrnBillNo As String, PrnBillType As String, PrnYearControl As String, PrnBillDate As String, StrDueDate As String, GSTNO As String
    Dim CurViewRow As Integer, StartLine As Integer
    Dim ViewShowTF As Boolean, StrRateMode As Boolean
    Dim LazerPrint As Boolean, SALES As Boolean, PURCHASE As Boolean, Print40col As Boolean
    Dim PurchaseP As Boolean, SalesP As Boolean
    Dim AddressView As Boolean
    Dim EntMode As Integer
    Dim IntLineSet As Integer
    Dim PlusRate As Double, PlusRatePer As Double, Tag_No As Double, PC As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    ''' <summary>
    ''' In VB.NET the trailing As String applies to all four names in this list, so StrEstimate,
    ''' MetalCode, Certificate and BillType are all Strings.
    ''' </summary>
    Dim StrEstimate, MetalCode, Certificate, BillType As String
    Dim PurCostPRG As String
    Dim Metal_code As Integer, StockTypeCode As Integer, ProCode As Integer, StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    ''' <summary>
    ''' An open SqlDataReader kept in a field stays tied to its connection until it is closed, so it
    ''' is shared by whichever methods read from it.
    ''' </summary>
    Dim Purity As Double, RsCategory As SqlClient.SqlDataReader
    Dim Tax As Double
    Dim SalesCode As Double, STaxCode As Double, DiaStnSalesCode As Double, DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage As Double
    Dim HM As Double, Mc As Double
    Dim r As Integer
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double

    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' Both transaction fields are Nothing until a transaction is begun and assigned. Commit or
    ''' Rollback must go through the same object the commands were enlisted in.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    ''' <summary>
    ''' g is the only Public field here, so code outside the form can read and set it. As a Short it
    ''' holds -32768 to 32767, and assigning 32768 raises an OverflowException.
    ''' </summary>
    Public g As Short
    ''' <summary>
    ''' CUSNO is also a Short, so any customer number above 32767 will not fit in it.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Dim PStrInsert As String
    Dim PStrColumn As String
    Dim edno As Double
    Dim cuscode As Double
    Dim Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    Dim rss As SqlClient.SqlDataReader
    Dim addressShow As Boolean
    Dim ViewAddress As Boolean

End Class
