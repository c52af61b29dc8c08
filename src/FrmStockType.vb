''' <summary>
''' Stock type master (StockType) of the metal chosen in CboMetalV: name, purity, order, whether it
''' is bought (Purchase) and Active. FrmListOfInventory adds a stock type under a metal here.
''' </summary>
Public Class FrmStockType
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmStockType_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        CboMetalV = FillComboBoxNormal(CboMetalV, "Select MetalName Name from Metal where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        ' The grid is filled once on opening by running the same view as the View button.
        Call cmdView_Click(cmdView, e)
    End Sub

    Public Sub CboMetalV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMetalV.KeyDown
        ' Enter both reloads the list for the typed metal and moves to the grid.
        If e.KeyCode = Keys.Enter Then Call cmdView_Click(cmdView, e) : Msf.Focus()
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' When the metal code comes back as 0, the metal filter is left out of the query below and
        ' stock types of every metal are listed.
        Dim Parent As Double = MasterParent("Metal", "Metal_Code", "MetalName", CboMetalV.Text)
        ' Rows with Active 'N' are hidden, while a null Active counts as active; rows sort by
        ' StockTypeOrder, then by name.
        MasterView(Msf, "Select 0 SNo,StockType,StockTypeCode Code,Purity,StockTypeOrder,Purchase,Active from StockType where isnull(Active,'')<>'N'" & IIf(Parent = 0, "", " and Metal_Code=@Parent") & " order by StockTypeOrder,StockType", "@Parent", Parent)
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The metal code is looked up again from the combo text at save time, and the grid is
        ' reloaded only when MasterSave returns True.
        If MasterSave(Msf, "StockType", "StockTypeCode", "StockType", "Active", "Metal_Code", MasterParent("Metal", "Metal_Code", "MetalName", CboMetalV.Text)) Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
