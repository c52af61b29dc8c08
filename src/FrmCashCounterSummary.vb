' A summary form, opened as an MDI child of MainForm, where the user picks branches and a cash
' counter. On load it sizes itself, clears the opening and summary check boxes for a fixed set of
' company codes, and fills both lists from MainCon. Each activation minimizes the other open
' forms, and closing shows MainForm.Picture1 again and calls MainForm.ViewSet.
Partial Public Class FrmCashCounterSummary
    Inherits System.Windows.Forms.Form

    Private Sub FrmCashCounterSummary_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size is applied again on every activation, not only on load, so the form always
        ' returns to 1250 by 650 in Normal state.
        Me.Width = 1250
        Me.Height = 650
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub FrmCashCounterSummary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmCashCounterSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmCashCounterSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' Codes are trimmed and upper-cased before comparing, so " srr83 " matches SRR83. Only
        ' these codes start with both boxes cleared; any other code keeps the designer defaults.
        If UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or _
       UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or _
       UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or _
       UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or _
       UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or _
       UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            ChkOpening.Checked = False : ChkSummary.Checked = False
        End If
        ' isnull turns a NULL Active into an empty string, so only branches marked 'N' are left
        ' out.
        CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items(0)
        CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounterName Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        ' The first name becomes the default; with no rows the text stays as it was.
        If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
    End Sub

    Dim r As Integer = 0
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub VisibleSep()
        Dim myfrm As Form
        For Each myfrm In System.Windows.Forms.Application.OpenForms
            ' Forms are skipped either by a "mainform" Tag or by sharing this form's Name, so
            ' another instance of this form is not minimized.
            If Trim(myfrm.Tag) <> "mainform" And Trim(myfrm.Name) <> Me.Name Then
                myfrm.WindowState = FormWindowState.Minimized
            Else
            End If
        Next
    End Sub

    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        ' Enter moves focus to ChkOpening. F1 reloads the list from the database and resets the
        ' text to the first name, replacing whatever was typed.
        If e.KeyCode = Keys.Return Then
            ChkOpening.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboCashCounter = FillComboBoxNormal(CboCashCounter, "Select Distinct CashCounterName Name from CashCounter where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            If CboCashCounter.Items.Count > 0 Then CboCashCounter.Text = CboCashCounter.Items(0)
        End If
    End Sub

    Private Sub CboCashCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.SelectedIndexChanged
    End Sub

End Class
