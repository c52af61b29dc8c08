''' <summary>
''' Metal master (Metal): the metal's name, the letter products carry as their Metal (MetalCode),
''' its order and Active. FrmListOfInventory opens it to modify a metal.
''' </summary>
Public Class FrmMetal
    Public Sub New()
        InitializeComponent()
        ' The form becomes a child of MainForm, which is shown so the child has a visible parent
        ' window.
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmMetal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Loading runs the same routine as the View button, so the grid is filled on opening.
        Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' Metals whose Active is 'N' are hidden, and null counts as active. SNo is a constant 0
        ' column, and Metal_Code also comes back under the heading Code.
        MasterView(Msf, "Select 0 SNo,MetalName,Metal_Code Code,MetalCode,MetalOrder,Active from Metal where isnull(Active,'')<>'N' order by MetalOrder,MetalName")
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The grid reloads only when MasterSave returns True. It is given the table, the
        ' Metal_Code key, the MetalName column and the Active column.
        If MasterSave(Msf, "Metal", "Metal_Code", "MetalName", "Active") Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
