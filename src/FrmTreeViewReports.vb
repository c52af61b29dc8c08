' Designer-generated half of a Windows Forms report screen, declaring its controls and a few
' form-level fields. The controls include a product tree view with an expand check box, panels of
' report-type and filter radio buttons, and date, branch, smith, size, weight and age filter
' inputs. There are also refresh and view buttons and a C1FlexGrid report grid. Dispose releases
' the designer's component container before the base form is torn down.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the component container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose, not from the finalizer
            ' path. The null check covers forms where the designer never created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing the same flag on lets the base Form release its own handles and child
            ' controls consistently with this call.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the other half of the class bind to these controls, and
    ''' assigning a new instance to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents ProductList As System.Windows.Forms.TreeView
    Friend WithEvents ChkExpand As System.Windows.Forms.CheckBox
    Friend WithEvents FrameProduct As System.Windows.Forms.Panel
    Friend WithEvents FrameReport As System.Windows.Forms.Panel
    Friend WithEvents FrameFilter As System.Windows.Forms.Panel
    Friend WithEvents CmdView As System.Windows.Forms.Button
    ''' <summary>
    ''' Radio buttons that share a parent control are mutually exclusive. Which of these can be
    ''' selected together therefore depends on the panel each one is placed in.
    ''' </summary>
    Friend WithEvents RadioNilStockNonTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNilStock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioExcessNonTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadioExcess As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWantedNonTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWanted As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBarcodedSoldStock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNonTagedDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNonTagedSummary As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithWastage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSalesWastage As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBarcodedDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBarcodedSummary As System.Windows.Forms.RadioButton
    Friend WithEvents RadioOrderedStock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioPartlySoldPendingStock As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStockNonTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStockDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioStockSummary As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSalesNonTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSalesDetail As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSalesSummary As System.Windows.Forms.RadioButton
    Friend WithEvents CboSize As System.Windows.Forms.ComboBox
    Friend WithEvents LblSize As System.Windows.Forms.Label
    Friend WithEvents CboSmith As System.Windows.Forms.ComboBox
    Friend WithEvents LblSmith As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents LblBranch As System.Windows.Forms.Label
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblToDate As System.Windows.Forms.Label
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblFromDate As System.Windows.Forms.Label
    Friend WithEvents LblProduct As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChkIncludeOrderBarcodes As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The net and gross weight options are exclusive only when they share a parent.
    ''' </summary>
    Friend WithEvents RadioNetWt As System.Windows.Forms.RadioButton
    Friend WithEvents RAdioGrsWt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioSmithWise As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents TxtFrWt As System.Windows.Forms.TextBox
    Friend WithEvents TxtToWt As System.Windows.Forms.TextBox
    Friend WithEvents LblToWt As System.Windows.Forms.Label
    Friend WithEvents LblFromWt As System.Windows.Forms.Label
    ''' <summary>
    ''' The report grid is a third-party C1FlexGrid rather than a standard Windows Forms control.
    ''' </summary>
    Friend WithEvents MsfReport As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents RadioCritical As System.Windows.Forms.RadioButton
    Friend WithEvents TxtAge As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' These fields have no initializers. The strings start as Nothing, the Booleans as False and
    ''' the Integer as 0 until other code assigns them.
    ''' </summary>
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Dim Saved As Boolean
    Dim NodeCodes As Integer
    Dim NodeTable As String
    Dim NodeText As String
End Class
