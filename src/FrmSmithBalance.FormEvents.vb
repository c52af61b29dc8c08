' Sets up a form fixed at 1024 by 768 pixels. Loading fills the metal, transaction-type and
' party-type lists, then starts SkTimer. Closing restores the main form's picture and view.
Imports System.Drawing.Image
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdSpecial As System.Windows.Forms.Button

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub FrmSmithBalance_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The size is reapplied on every activation, so the load-time size comes back each time
        ' the form is activated again.
        Me.Width = 1024
        Me.Height = 768
    End Sub
    Private Sub FrmSmithBalance_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing reverses the main form's display state: its picture is shown again and the flag
        ' is cleared before ViewSet runs.
        MainForm.Picture1.Visible = True
        VFrmDailyTransactionReport = False
        MainForm.ViewSet()
    End Sub
    Private Sub FrmSmithBalance_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768

        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        With CboTranType
            .Items.Clear()
            ' Each entry pairs a display name with a short code after a backtick, for example
            ' SALES`SA.
            .Items.Add("OTHERS`OT")
            .Items.Add("PURCHASE`PU")
            .Items.Add("PURCHASE RETURN`PR")
            .Items.Add("CREDIT NOTE`CN")
            .Items.Add("SALES`SA")
            .Items.Add("REPAIR`RE")
            .Items.Add("APPROVAL`AP")
            .Items.Add("MANUFACTURING`MF")
            .Items.Add("BRANCH`BR")
        End With
        With CboType
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("CUSTOMERS")
            .Items.Add("DEALER")
            .Items.Add("SMITH")
            .Items.Add("VENDOR")
            .Text = .Items(0)
        End With
        SkTimer.Enabled = True
    End Sub

    Private Sub CmbLedger_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CmbLedger_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.GotFocus
        ' F4 opens a combo box's drop-down, so the ledger list appears as soon as it gets focus.
        SendKeys.Send("{F4}")
    End Sub

End Class
