' A designer-generated Windows Forms form, shown as a child window inside `MainForm`, that
' declares the controls for a stock report screen. It holds filter inputs (metal, category, branch
' and weight combo boxes, a from/to date range, several check boxes and radio-button groups), two
' flex grids, two timers and a print picture box. The constructor builds the controls first and
' then attaches the form to its parent. The private fields at the end hold state that the form's
' handlers share across calls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' `InitializeComponent` must run first, because it creates every control field. Any access to
    ''' a control before it runs would hit `Nothing`. `MainForm` must be an MDI container, or
    ''' WinForms throws when `MdiParent` is assigned.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' The parent is set before the form is shown, as the sibling stock screens set it.
        Me.MdiParent = MainForm
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' `Finally` makes the base `Dispose` run even if disposing the component container throws.
        Try
            ' `disposing` is `False` when the call comes from the finalizer, so managed components
            ' are left alone. `components` stays `Nothing` when the designer added no non-visual
            ' components.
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
    ''' `WithEvents` lets `Handles` clauses bind handlers to these fields. Assigning a new control
    ''' to a field moves its handlers to that new instance.
    ''' </summary>
    Friend WithEvents SkTimer As System.Windows.Forms.Timer
    Friend WithEvents FrameView As System.Windows.Forms.Panel
    Friend WithEvents Msf As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtPictPath As System.Windows.Forms.TextBox
    Friend WithEvents cboMetal As System.Windows.Forms.ComboBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents DtpFrDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpToDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Radio buttons are mutually exclusive only among siblings in the same parent container.
    ''' Moving one to another panel changes which options exclude each other.
    ''' </summary>
    Friend WithEvents RadioSubProduct As System.Windows.Forms.RadioButton
    Friend WithEvents RadioProduct As System.Windows.Forms.RadioButton
    Friend WithEvents RadioCategory As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictPrint As System.Windows.Forms.PictureBox
    Friend WithEvents RadioStockType As System.Windows.Forms.RadioButton
    Friend WithEvents CboWeight As System.Windows.Forms.ComboBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents ChkAllWeight As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RadioWOWornOut As System.Windows.Forms.RadioButton
    Friend WithEvents RadioWornOut As System.Windows.Forms.RadioButton
    Friend WithEvents RadioAll As System.Windows.Forms.RadioButton
    Friend WithEvents ChkNil As System.Windows.Forms.CheckBox
    Friend WithEvents MsfDetail As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents RadioDealerApprovalWO As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDealerApprovalOnly As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDealerApprovalAll As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ChkEntryType As System.Windows.Forms.CheckBox
    Friend WithEvents ChkBranch As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' A bare `Dim` at class level is `Private`. These fields start at `0`, `False` or `Nothing`
    ''' and keep their values between event handlers for the life of the form.
    ''' </summary>
    Dim R As Integer
    Dim RowSet As Integer
    Dim DataFind As Boolean
    Dim StrPass As Boolean
    Dim b As String
    Dim EntMode As Integer
    Dim SkCon As String
    Dim StrColumn As String
    Dim StrInsert As String
    Dim BaseWeight As String
    Dim BooBranch As Boolean
    Dim BooPCounter As Boolean
    Dim BooProName As Boolean
    Dim BooSubProName As Boolean
    Dim BooTagtype As Boolean

End Class
