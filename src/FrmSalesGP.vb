' Designer-side half of a Windows Forms form that holds its control fields, constructor, disposal
' logic and a few form-level variables. The constructor builds the controls, and Dispose releases
' the designer's component container before the base form cleans up. The controls include date
' pickers, a search text box, C1FlexGrid grids, list views, radio-button groups and a timer.
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmSalesGP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns, so any constructor code that touches
    ''' them must follow this call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' The container is disposed only on an explicit Dispose; it stays Nothing when no
            ' component was added to it.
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
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents DtpViewTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtSearchBillNo As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents MSF As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents DtpView As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label59 As System.Windows.Forms.Label
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents ChkBillWise As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChkVendor As System.Windows.Forms.CheckBox
    Friend WithEvents LblHelp As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents cbosubProductv As System.Windows.Forms.ListView
    Friend WithEvents CmbParty As System.Windows.Forms.ListView
    Friend WithEvents CmbParty1 As System.Windows.Forms.ListView
    Friend WithEvents LstAddress As System.Windows.Forms.ListView
    Friend WithEvents DtpTmpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MsfSalesMan As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioHome As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWOHome As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents LstBranch As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioNonTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTaged As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTagAll As System.Windows.Forms.RadioButton
    Friend WithEvents MsfDetails As C1.Win.C1FlexGrid.C1FlexGrid

#Region "Form Level Declaration"
    Dim R As Integer
    ''' <summary>
    ''' Form-level fields keep their values across event handlers; StrPrintHead starts as Nothing
    ''' and SumReport as False until assigned.
    ''' </summary>
    Dim StrPrintHead As String
    Dim SumReport As Boolean
#End Region
End Class
