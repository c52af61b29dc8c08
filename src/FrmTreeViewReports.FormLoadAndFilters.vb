' Lets the user pick a point in a six-level product catalogue tree and set branch, smith and size
' filters for reports. On load, three combo boxes are filled from the database. Refresh rebuilds
' the tree from Metal through StockType, StockGroup, ProductGroup and Product down to SubProduct,
' querying each level by its parent's code. Selecting a node stores its numeric code and level
' keyword in NodeCodes and NodeTable. Choosing the sales summary option calls Shows.
Imports System.Windows.Forms.DataVisualization.Charting
Imports C1.C1FlexGrid
Partial Public Class FrmTreeViewReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes the form an MDI child of MainForm and shows MainForm, so this form opens inside
    ''' MainForm's window.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub

    ''' <summary>
    ''' Sets a fixed starting size and fills the three filter combos, passing "ALL" to each fill
    ''' helper. Afterwards the first item becomes the text, so each filter starts on whatever the
    ''' helper placed first. An empty result leaves the text unchanged.
    ''' </summary>
    Private Sub FrmTreeViewReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        ' isnull(Active,'') makes rows with a null Active count as active; only an explicit 'N' is
        ' excluded. The same test is used by every lookup in this form.
        CboBranch = FillComboBoxNormal(CboBranch, "Select distinct Branch Name from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        ' Keeps customers whose de flag is not 'Y' and whose Category contains Smith, Vendor or
        ' Dealer. Both name and code are selected, and FillComboBox1 also receives 1.
        CboSmith = FillComboBox1(CboSmith, "Select distinct CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%Smith%' or  isnull(Category,'') like '%Vendor%' or  isnull(Category,'') like '%Dealer%') Order by Name", MainCon, "ALL", 1)
        If CboSmith.Items.Count > 0 Then CboSmith.Text = CboSmith.Items(0)
        CboSize = FillComboBoxNormal(CboSize, "Select distinct SizeName Name from SizeMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
        If CboSize.Items.Count > 0 Then CboSize.Text = CboSize.Items(0)
    End Sub

    ''' <summary>
    ''' Minimizes every open form except this one (matched by Name) and any form whose trimmed Tag
    ''' is "mainform". A form must fail both tests to be minimized.
    ''' </summary>
    Private Sub VisibleSep()
        For Each fr As Form In Application.OpenForms
            If Trim(fr.Tag) <> "mainform" And Trim(fr.Name) <> Me.Name Then fr.WindowState = FormWindowState.Minimized
        Next
    End Sub
    ''' <summary>
    ''' Clears and rebuilds the whole tree. Each node's text is the row name plus a level suffix,
    ''' its Tag is the numeric code, its Name is a level keyword and its ForeColor marks the level.
    ''' Children are found by putting the parent's code in the next query's WHERE clause.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ProductList.Nodes.Clear()
        ' The connection is never opened explicitly. SqlDataAdapter.Fill opens a closed connection
        ' for the call and closes it again.
        Dim MainConnection As New SqlClient.SqlConnection
        MainConnection.ConnectionString = MainStr
        Dim Cmd As New SqlClient.SqlCommand
        Dim n As Integer
        Dim RootNode As New TreeNode()
        Dim DaMetal As New SqlClient.SqlDataAdapter
        Dim CmdMetal As New SqlClient.SqlCommandBuilder
        Dim DtMetal As New DataTable
        DtMetal = New DataTable
        Dim DastockType As New SqlClient.SqlDataAdapter
        Dim CmdstockType As New SqlClient.SqlCommandBuilder
        Dim Dtstocktype As New DataTable
        Dtstocktype = New DataTable
        Dim DaStockGroup As New SqlClient.SqlDataAdapter
        Dim CmdstockGroup As New SqlClient.SqlCommandBuilder
        Dim DtStockgroup As New DataTable
        DtStockgroup = New DataTable
        Dim DaproductGroup As New SqlClient.SqlDataAdapter
        Dim CmdproductGroup As New SqlClient.SqlCommandBuilder
        Dim DtProductgroup As New DataTable
        DtProductgroup = New DataTable
        Dim DaProductsub As New SqlClient.SqlDataAdapter
        Dim CmdProductsub As New SqlClient.SqlCommandBuilder
        Dim Dtproductsub As New DataTable
        Dtproductsub = New DataTable
        Dim DaProduct As New SqlClient.SqlDataAdapter
        Dim CmdProduct As New SqlClient.SqlCommandBuilder
        Dim Dtproduct As New DataTable
        Dtproduct = New DataTable

        DtMetal = New DataTable
        ' The top level lists all active metals, sorted by name.
        DaMetal = New SqlClient.SqlDataAdapter("Select distinct MetalName Name,Metal_Code Code from Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", MainConnection)
        CmdMetal = New SqlClient.SqlCommandBuilder(DaMetal)
        DaMetal.Fill(DtMetal)
        With ProductList
            For n = 0 To DtMetal.Rows.Count - 1
                ' Adding & "" turns a DBNull into an empty string before Trim. Val keeps the
                ' leading number of the code, so "12A" becomes 12 and a non-numeric code becomes
                ' 0.
                RootNode = New TreeNode(Trim(DtMetal.Rows(n).Item("Name") & "") + "(ME)")
                .Nodes.Add(RootNode)
                ' The tree was just cleared and roots are added in row order, so .Nodes(n) is the
                ' node created for row n. The same holds for t, p, h, q and r at the deeper
                ' levels.
                .Nodes(n).Tag = Val(DtMetal.Rows(n).Item("Code") & "")
                .Nodes(n).Name = "METAL"
                .Nodes(n).ForeColor = Color.Blue
                Dim t As Integer
                Dtstocktype = New DataTable
                ' One query runs for every parent row at every level. The number of round trips
                ' therefore grows with the size of the catalogue.
                DastockType = New SqlClient.SqlDataAdapter("Select distinct StockType Name,StockTypeCode Code from StockType with (nolock) where Metal_Code=" & Val(DtMetal.Rows(n).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", MainConnection)
                CmdstockType = New SqlClient.SqlCommandBuilder(DastockType)
                DastockType.Fill(Dtstocktype)
                ' An empty result adds no children, and the metal stays a leaf.
                For t = 0 To Dtstocktype.Rows.Count - 1
                    .Nodes(n).Nodes.Add(New TreeNode(Trim(Dtstocktype.Rows(t).Item("Name") & "") + "(ST)"))
                    .Nodes(n).Nodes(t).Tag = Val(Dtstocktype.Rows(t).Item("Code") & "")
                    .Nodes(n).Nodes(t).Name = "STOCKTYPE"
                    .Nodes(n).Nodes(t).ForeColor = Color.Red
                    Dim p As Integer
                    DtStockgroup = New DataTable
                    ' The parent code is concatenated into the SQL after Val, so only a number
                    ' appears in the query text.
                    DaStockGroup = New SqlClient.SqlDataAdapter("Select distinct StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where StockTypeCode=" & Val(Dtstocktype.Rows(t).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", MainConnection)
                    CmdstockGroup = New SqlClient.SqlCommandBuilder(DaStockGroup)
                    DaStockGroup.Fill(DtStockgroup)
                    For p = 0 To DtStockgroup.Rows.Count - 1
                        .Nodes(n).Nodes(t).Nodes.Add(New TreeNode(Trim(DtStockgroup.Rows(p).Item("Name") & "") + "(SG)"))
                        .Nodes(n).Nodes(t).Nodes(p).Tag = Val(DtStockgroup.Rows(p).Item("Code") & "")
                        .Nodes(n).Nodes(t).Nodes(p).Name = "STOCKGROUP"
                        .Nodes(n).Nodes(t).Nodes(p).ForeColor = Color.Green
                        Dim h As Integer
                        DtProductgroup = New DataTable
                        ' Product groups are found through their StockGroupCode.
                        DaproductGroup = New SqlClient.SqlDataAdapter("Select distinct ProductGroup Name,ProductGroupCode Code from ProductGroup with (nolock) where StockGroupCode=" & Val(DtStockgroup.Rows(p).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", MainConnection)
                        CmdproductGroup = New SqlClient.SqlCommandBuilder(DaproductGroup)
                        DaproductGroup.Fill(DtProductgroup)
                        For h = 0 To DtProductgroup.Rows.Count - 1
                            .Nodes(n).Nodes(t).Nodes(p).Nodes.Add(New TreeNode(Trim(DtProductgroup.Rows(h).Item("Name") & "") + "(PG)"))
                            .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Tag = Val(DtProductgroup.Rows(h).Item("Code") & "")
                            .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Name = "PRODUCTGROUP"
                            .Nodes(n).Nodes(t).Nodes(p).Nodes(h).ForeColor = Color.DarkViolet
                            Dim q As Integer
                            Dtproductsub = New DataTable
                            ' Rows from the Product table become level PRODUCTSUBGROUP with the
                            ' suffix "(PS)". The tree therefore reads ProductGroup, then Product,
                            ' then SubProduct.
                            DaProductsub = New SqlClient.SqlDataAdapter("Select distinct ProName Name,ProCode Code from Product with (nolock) where ProductGroupCode=" & Val(DtProductgroup.Rows(h).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", MainConnection)
                            CmdProductsub = New SqlClient.SqlCommandBuilder(DaProductsub)
                            DaProductsub.Fill(Dtproductsub)
                            For q = 0 To Dtproductsub.Rows.Count - 1
                                .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes.Add(New TreeNode(Trim(Dtproductsub.Rows(q).Item("Name") & "") + "(PS)"))
                                .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Tag = Val(Dtproductsub.Rows(q).Item("Code") & "")
                                .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Name = "PRODUCTSUBGROUP"
                                .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).ForeColor = Color.Black
                                Dim r As Integer
                                Dtproduct = New DataTable
                                ' SubProduct rows are matched on ProCode, the code stored in the
                                ' Product node above. They form the deepest level, keyword PRODUCT
                                ' and suffix "(PR)".
                                DaProduct = New SqlClient.SqlDataAdapter("Select distinct SubProName Name,SubCode Code from SubProduct with (nolock) where ProCode=" & Val(Dtproductsub.Rows(q).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", MainConnection)
                                CmdProduct = New SqlClient.SqlCommandBuilder(DaProduct)
                                DaProduct.Fill(Dtproduct)
                                For r = 0 To Dtproduct.Rows.Count - 1
                                    .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Nodes.Add(New TreeNode(Trim(Dtproduct.Rows(r).Item("Name") & "") + "(PR)"))
                                    .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Nodes(r).Tag = Val(Dtproduct.Rows(r).Item("Code") & "")
                                    .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Nodes(r).Name = "PRODUCT"
                                    .Nodes(n).Nodes(t).Nodes(p).Nodes(h).Nodes(q).Nodes(r).ForeColor = Color.DarkCyan
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Expands or collapses every level at once, including nodes loaded by a later refresh only
    ''' when the box is toggled again.
    ''' </summary>
    Private Sub ChkExpand_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkExpand.CheckedChanged
        If ChkExpand.Checked = False Then
            ProductList.CollapseAll()
        Else
            ProductList.ExpandAll()
        End If
    End Sub

    ''' <summary>
    ''' Records the selection for the reports. For example, a node "Rings(SG)" with Tag 7 sets
    ''' NodeCodes to 7 and NodeTable to "STOCKGROUP". The label shows the text with its level
    ''' suffix.
    ''' </summary>
    Private Sub ProductList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ProductList.AfterSelect
        NodeCodes = e.Node.Tag
        NodeTable = e.Node.Name
        LblProduct.Text = e.Node.Text
    End Sub
    Private Sub ProductList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductList.Click

    End Sub
    ''' <summary>
    ''' Enter is ignored. F1 reloads the branch list from the database, then sends F4 to open the
    ''' dropdown of the focused combo.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            CboBranch = FillComboBoxNormal(CboBranch, "Select distinct Branch Name from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Same F1 reload and dropdown behaviour as the branch combo, using the customer query and
    ''' FillComboBox1.
    ''' </summary>
    Private Sub CboSmith_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSmith.KeyDown
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            CboSmith = FillComboBox1(CboSmith, "Select distinct CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%Smith%' or  isnull(Category,'') like '%Vendor%' or  isnull(Category,'') like '%Dealer%') Order by Name", MainCon, "ALL", 1)
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' Same F1 reload and dropdown behaviour for the size list.
    ''' </summary>
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then Exit Sub
        If e.KeyCode = Keys.F1 Then
            CboSize = FillComboBoxNormal(CboSize, "Select distinct SizeName Name from SizeMaster where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL")
            SendKeys.Send("{F4}")
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when the option becomes checked and when it becomes unchecked, so
    ''' Shows runs on either change.
    ''' </summary>
    Private Sub RadioSalesSummary_CheckedChanged(sender As Object, e As EventArgs) Handles RadioSalesSummary.CheckedChanged
        Shows()
    End Sub
End Class
