''' <summary>
''' Stock group master (StockGroup) of the stock type chosen in CboStockTypeV.
''' FrmListOfInventory adds a stock group under a stock type here.
''' </summary>
Public Class FrmStockGroup
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmStockGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only stock types not marked inactive are offered, plus an "ALL" entry.
        CboStockTypeV = FillComboBoxNormal(CboStockTypeV, "Select StockType Name from StockType where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        Call cmdView_Click(cmdView, e)
    End Sub

    Public Sub CboStockTypeV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockTypeV.KeyDown
        ' Enter refreshes the list for the chosen type and then moves focus to the grid.
        If e.KeyCode = Keys.Enter Then Call cmdView_Click(cmdView, e) : Msf.Focus()
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        ' MasterParent resolves the stock type named in CboStockTypeV to its StockTypeCode. When
        ' the result is 0, the filter is left out and groups of every stock type are listed.
        ' Otherwise the code is bound as @Parent rather than pasted into the SQL.
        Dim Parent As Double = MasterParent("StockType", "StockTypeCode", "StockType", CboStockTypeV.Text)
        MasterView(Msf, "Select 0 SNo,StockGroup,StockGroupCode Code,Active from StockGroup where isnull(Active,'')<>'N'" & IIf(Parent = 0, "", " and StockTypeCode=@Parent") & " order by StockGroup", "@Parent", Parent)
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The parent code is looked up again at save time, so rows are saved under whatever stock
        ' type the combo shows now, even if it changed after the last view. The grid is reloaded
        ' only when MasterSave reports success.
        If MasterSave(Msf, "StockGroup", "StockGroupCode", "StockGroup", "Active", "StockTypeCode", MasterParent("StockType", "StockTypeCode", "StockType", CboStockTypeV.Text)) Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
