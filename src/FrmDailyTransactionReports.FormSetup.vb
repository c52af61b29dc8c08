' Sets up the daily transaction report window as an MDI child of MainForm and restores MainForm's
' picture when the window closes. On load it sizes the window, fills the branch combo from the
' Branch table, starts both date pickers at the server date and lists the collection types. It
' also turns on default check boxes depending on the company code. Each time the window is
' activated it resizes itself and minimizes the other open forms, except this one and any tagged
' "mainform".
Imports ADODB
Partial Public Class FrmDailyTransactionReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, not just the first, so size, key preview and the minimizing of
    ''' other forms are applied again whenever the user returns to this window.
    ''' </summary>
    Private Sub FrmDailyTransactionReports_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        Me.Height = 650 : Me.Width = 1250
        KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub
    Private Sub VisibleSep()
        Dim Fs As Form
        For Each Fs In Application.OpenForms
            ' Forms whose Tag is "mainform" are left alone, so the MDI parent is never minimized.
            If Trim(Fs.Tag) <> "mainform" And Trim(Fs.Name) <> Me.Name Then Fs.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Dim r As Integer = 0
    Public Sub New()
        InitializeComponent()
        ' MainForm is shown after being set as parent so this child has a visible container.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmDailyTransactionReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmDailyTransactionReports_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 650
        KeyPreview = True
        Call emp()
        StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
        ' The formatted string is converted back to a date, so both pickers start on the server's
        ' date.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy") : DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")

        With CboCollType
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("CASH")
            .Items.Add("CARD")
            .Items.Add("CHEQUE")
            .Items.Add("CHIT")
            .Items.Add("CREDIT")
        End With
        ' The Then branch is empty, so chit collection is ticked for every company except these
        ' four codes.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
        Else
            ChkChitCollection.Checked = True
        End If
        If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Then
            ChkSalesNetWeight.Checked = True
        End If
    End Sub
    Private Sub emp()
        ' When DEFAULTBRANCHCODE is 0 or not numeric, branches are listed by name. Otherwise the
        ' default branch gets Rno 1 and the rest get 2, so for a value of 12 branch 12 is listed
        ' first.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub
#Region "Declare Variable"


#End Region

End Class
