''' <summary>
''' Agent master (AgentMaster): the agents a customer is brought by, with their cell numbers.
''' </summary>
Public Class FrmAgentMaster
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmAgentMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Rows whose de is Y are left out, so an agent marked deleted disappears at the next view.
        ' AgentCode comes back under the name Code, and the list is sorted by agent name.
        MasterView(Msf, "Select 0 SNo,AgentName,AgentCode Code,Cell from AgentMaster where isnull(de,'')<>'Y' order by AgentName")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' MasterSave gets the table, code column, name column and de as the delete-flag column.
        ' The list is read again only when it returns True.
        If MasterSave(Msf, "AgentMaster", "AgentCode", "AgentName", "de") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
