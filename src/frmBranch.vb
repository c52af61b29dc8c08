''' <summary>
''' Branch master (Branch): each branch's name, company code (compcode, which the start looks its
''' branch up by), server, bill prefix, order and active flag.
''' </summary>
Public Class frmBranch
    Public Sub New()
        InitializeComponent()
        ' Making the form an MDI child of MainForm, and showing MainForm, gives it a visible
        ' parent window before it opens.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub frmBranch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading runs the View button's handler, so the grid is filled as soon as the form opens.
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Rows whose active is 'N' are left out, so a branch set to N drops out of this list on
        ' the next view.
        MasterView(Msf, "Select 0 SNo,Branch,BranchCode Code,compcode,ServerName,CompanyPreFix,BranchOrder,active from Branch where isnull(active,'')<>'N' order by BranchOrder,Branch")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The grid is reloaded only when MasterSave reports success, so a failed save leaves the
        ' edited rows on screen.
        If MasterSave(Msf, "Branch", "BranchCode", "Branch", "active") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
