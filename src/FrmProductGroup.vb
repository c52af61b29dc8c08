''' <summary>
''' Product group master (ProductGroup) of the stock group chosen in CboStockGroupV.
''' FrmListOfInventory adds a product group under a stock group here.
''' </summary>
Public Class FrmProductGroup
    ''' <summary>
    ''' The constructor makes this form a child of MainForm and shows MainForm, so the form opens
    ''' inside the main window.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MdiParent = MainForm : MainForm.Show()
    End Sub

    Private Sub FrmProductGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The stock group list is filled before the first view because cmdView_Click reads
        ' CboStockGroupV.Text to build its filter.
        CboStockGroupV = FillComboBoxNormal(CboStockGroupV, "Select StockGroup Name from StockGroup where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        Call cmdView_Click(cmdView, e)
    End Sub

    Public Sub CboStockGroupV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockGroupV.KeyDown
        ' Both statements belong to the single-line If, so only Enter reloads the grid and moves
        ' focus to Msf.
        If e.KeyCode = Keys.Enter Then Call cmdView_Click(cmdView, e) : Msf.Focus()
    End Sub

    Private Sub cmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdView.Click
        Dim Parent As Double = MasterParent("StockGroup", "StockGroupCode", "StockGroup", CboStockGroupV.Text)
        ' A Parent of 0 drops the stock group condition, so every product group whose Active is
        ' not 'N' is listed; a null Active counts as active.
        MasterView(Msf, "Select 0 SNo,ProductGroup,ProductGroupCode Code,ProductGroupName,Active from ProductGroup where isnull(Active,'')<>'N'" & IIf(Parent = 0, "", " and StockGroupCode=@Parent") & " order by ProductGroup", "@Parent", Parent)
    End Sub

    Public Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        MasterAdd(Msf)
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        MasterDelete(Msf)
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' The stock group code is looked up in the same way as in the view, and the grid is
        ' reloaded only when MasterSave returns True.
        If MasterSave(Msf, "ProductGroup", "ProductGroupCode", "ProductGroup", "Active", "StockGroupCode", MasterParent("StockGroup", "StockGroupCode", "StockGroup", CboStockGroupV.Text)) Then Call cmdView_Click(cmdView, e)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        MasterKeyDown(Msf, e)
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
