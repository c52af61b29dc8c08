''' <summary>
''' Department master (PDepartment).
''' </summary>
Public Class FrmDepartMent
    Public Sub New()
        InitializeComponent()
        ' The form opens as a child window of MainForm, and MainForm is shown as well.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmDepartMent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The grid fills as soon as the form loads, using the same query as the View button.
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' A null Active counts as active, so only rows marked 'N' are left out. Every row starts
        ' with SNo 0, and the code column comes back as Code.
        MasterView(Msf, "Select 0 SNo,PDepartment,PDepartmentCode Code,Active from PDepartment where isnull(Active,'')<>'N' order by PDepartment")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The grid is reloaded only when MasterSave returns True. After a False result it is not
        ' refreshed here.
        If MasterSave(Msf, "PDepartment", "PDepartmentCode", "PDepartment", "Active") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
