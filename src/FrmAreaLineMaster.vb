''' <summary>
''' Area (line) master (AreaMaster): the areas with their codes; a deleted area goes at once.
''' </summary>
Public Class FrmAreaLineMaster
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmAreaLineMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading fills the list through the same handler the View button uses.
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' With no de filter, every row is listed. AreaCode is selected twice, once as Code and
        ' once under its own name.
        MasterView(Msf, "Select 0 SNo,AreaName,AreaCode Code,AreaCode from AreaMaster where 1=1 order by AreaName")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The delete-flag column is passed empty, where the agent master passes de, which matches
        ' a view that filters on no such column.
        If MasterSave(Msf, "AreaMaster", "AreaCode", "AreaName", "") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
