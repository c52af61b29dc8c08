' Part of the repair booking form: the constructor attaches it as an MDI child of the main form
' and shows that parent, and each activation restores a fixed 1250 by 600 normal-state window
' before calling VisibleSep.
Partial Public Class FrmRepairBooking
    Inherits System.Windows.Forms.Form

#Region "Designer Instance Declarations"
    Public WithEvents TxtCo As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtPincode As System.Windows.Forms.TextBox
    Public WithEvents TxtCellNo As System.Windows.Forms.TextBox
    Public WithEvents LblCellNo As System.Windows.Forms.Label
    Public WithEvents LblPincode As System.Windows.Forms.Label
    Public WithEvents LblArea As System.Windows.Forms.Label
    Public WithEvents LblDoorNo As System.Windows.Forms.Label
    Public WithEvents LblCo As System.Windows.Forms.Label
    Public WithEvents Label186 As System.Windows.Forms.Label
    Public WithEvents Label187 As System.Windows.Forms.Label
    Public WithEvents Label188 As System.Windows.Forms.Label
    Public WithEvents Label189 As System.Windows.Forms.Label
    Public WithEvents Label190 As System.Windows.Forms.Label
    Public WithEvents LblCity As System.Windows.Forms.Label
#End Region

    Dim StrPrintType As String = ""
    ''' <summary>
    ''' Runs on every activation, not only the first, so any resizing or maximizing by the user is
    ''' undone whenever the form regains focus.
    ''' </summary>
    Private Sub FrmRepairBooking_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' MainForm must be an MDI container, or setting MdiParent throws an ArgumentException.
        MdiParent = My.Forms.MainForm
        My.Forms.MainForm.Show()
        ' Add any initialization after the InitializeComponent() call
    End Sub
    Dim r As Integer = 0
End Class
