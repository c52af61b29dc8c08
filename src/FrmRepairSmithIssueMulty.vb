' Holds the designer-generated plumbing of a Windows Forms form, together with the form-level
' state that its methods share. Dispose releases the designer's component container before handing
' off to the base form. The WithEvents fields reference the form's labels, text boxes, combo
' boxes, radio buttons, buttons, ComponentOne FlexGrids, DataGridViews, a timer and print and file
' dialogs. The remaining private fields live as long as the form instance, so values set in one
' method remain visible to later calls until they are overwritten.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched then. The container is also Nothing when no designer component was
            ' ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form.Dispose releases the window handle and disposes the child controls, so
            ' it has to run last.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, Handles clauses bind event handlers to
    ''' whichever control the field currently holds. Assigning a new control to a field moves those
    ''' handlers onto the new control.
    ''' </summary>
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
    Friend WithEvents CmbParty As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    ''' <summary>
    ''' These grids are ComponentOne C1FlexGrid controls rather than the standard DataGridView used
    ''' for DataSalView and DataColl.
    ''' </summary>
    Friend WithEvents MsfSaProduct As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtApCharges As System.Windows.Forms.TextBox
    Friend WithEvents TxtNetWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtWeight As System.Windows.Forms.TextBox
    Friend WithEvents MsfSA As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CboSASubName As System.Windows.Forms.ComboBox
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents DtpDueDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdReSet As System.Windows.Forms.Button
    Friend WithEvents cmdlogin As System.Windows.Forms.Button
    Friend WithEvents TxtOpAmt As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents TxtOpWeight As System.Windows.Forms.TextBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents MsfView As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents DataSalView As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' Printing through this PrintDocument raises its PrintPage event once for each page until
    ''' HasMorePages is left False.
    ''' </summary>
    Friend WithEvents SKPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents SKOpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SKSaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SKPrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents DataColl As System.Windows.Forms.DataGridView
    Friend WithEvents PanelFind As System.Windows.Forms.Panel
    Friend WithEvents CboFind As System.Windows.Forms.ComboBox
    Friend WithEvents TxtRepairNo As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    ''' <summary>
    ''' These numeric fields start at 0 and are not cleared automatically, so totals carry over
    ''' between operations unless code resets them.
    ''' </summary>
    Dim PrnAmount, PrnTax, PrnTotal, PrnDiscount, PrnRndOff As Double
    Dim TotSalesAmount, TotPurchaseAmount As Double
    Dim PrnGRate As Double
    Dim PrnSRate As Double
    Dim PrnSGrsWt, PrnSNetWt, PrnSLessWt, PrnSQty As Double
    Dim PrnPGrsWt, PrnPNetWt, PrnPLessWt, PrnPQty As Double
    Dim SalManCod As Double
    Dim PrnRefNo As Double
    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, so code that reads them before
    ''' assigning them must allow for Nothing.
    ''' </summary>
    Dim PrnBillNo As String
    Dim PrnBillType As String
    Dim PrnYearControl As String
    Dim PrnBillDate As String
    Dim StrDueDate As String
    Dim GSTNO As String
    Dim CurViewRow As Integer


    Dim StartLine As Integer
    Dim ViewShowTF As Boolean
    Dim StrRateMode As Boolean
    Private LazerPrint As Boolean
    Private SALES As Boolean
    Private PURCHASE As Boolean
    Private Print40col As Boolean
    Private PurchaseP As Boolean
    Private SalesP As Boolean
    Private AddressView As Boolean
    Private EntMode As Integer
    Dim IntLineSet As Integer
    Dim PlusRate As Double
    Dim PlusRatePer As Double
    Dim Tag_No As Double
    Dim PC As Double
    Dim DateValid As Boolean
    Dim OrderRate As Double
    Dim OrdStoneLine As Integer
    Dim CounterCode As Integer
    Dim b As String
    Dim StrEstimate As String
    Dim MetalCode As String
    Dim Certificate As String
    Dim BillType As String
    Dim PurCostPRG As String
    Dim Metal_code As Integer
    Dim StockTypeCode As Integer
    Dim ProCode As Integer
    Dim StoneLine As Integer
    Dim STax As Double
    Dim SCategoryCode As String
    Dim Purity As Double
    ''' <summary>
    ''' A form-level SqlDataReader keeps its connection busy until it is closed. Without
    ''' MultipleActiveResultSets, no other command can run on that connection while the reader is
    ''' open.
    ''' </summary>
    Dim RsCategory As SqlClient.SqlDataReader
    Dim Tax As Double
    Dim SalesCode, STaxCode, DiaStnSalesCode, DiaStnSTaxCode As Double
    Dim CategoryCode As String
    Dim Wastage, HM, Mc As Double
    Dim r As Integer
    Dim FindResult As String
    Dim cuspurity As Double
    Dim SkChk As Boolean
    Dim DefaultWt As Double
    Dim StrColumn As String
    Dim StrInsert As String
    ''' <summary>
    ''' While a SqlTransaction is pending, every SqlCommand run on its connection must have its
    ''' Transaction property set to that transaction, or execution fails.
    ''' </summary>
    Dim TRANS As SqlClient.SqlTransaction
    Dim MAINS As SqlClient.SqlTransaction
    Public g As Short
    ''' <summary>
    ''' Short holds only values from -32768 to 32767, and assigning a larger number raises an
    ''' OverflowException.
    ''' </summary>
    Dim CUSNO As Short
    Dim SkCon As String
    Private PStrInsert As String
    Private PStrColumn As String
    Dim edno, cuscode, Ecuscode As Double
    Dim ch As Integer
    Dim chk As Boolean
    ''' <summary>
    ''' Despite their names, StrSql and StrSqlT hold SqlCommand objects rather than SQL text.
    ''' </summary>
    Dim StrSql As SqlClient.SqlCommand
    Dim StrSqlT As SqlClient.SqlCommand
    Dim rss As SqlClient.SqlDataReader
    Private addressShow As Boolean
    Private ViewAddress As Boolean
End Class
