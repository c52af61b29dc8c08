''' <summary>
''' Shows the inventory master hierarchy as a six-level tree and opens the matching master form to
''' modify a selected entry or to add a child under it. Refresh checks the head-office connection,
''' then walks Metal, StockType, StockGroup, ProductGroup, Product and SubProduct with one query per
''' parent row, tagging each node with its numeric code and a level key in Name. Selecting a node
''' copies that code and key into NodeCodes and NodeTable. The Modify and Add buttons read only
''' those two fields, so a node must be selected after a refresh before either button does anything.
''' </summary>
Public Class FrmListOfInventory
    Dim StrColumn, StrInsert As String
    ''' <summary>
    ''' HoCon is the result of the last HoConChk call; Load and Refresh check it right after calling
    ''' HoConChk.
    ''' </summary>
    Dim HoCon, Saved As Boolean
    ''' <summary>
    ''' Code of the selected node, copied from its Tag by AfterSelect; 0 means nothing usable is
    ''' selected.
    ''' </summary>
    Dim NodeCodes As Integer
    ''' <summary>
    ''' Level key of the selected node (METAL, STOCKTYPE, and so on), copied from its Name; Modify
    ''' and Add dispatch on it.
    ''' </summary>
    Dim NodeTable As String
    ''' <summary>
    ''' Holds the display name looked up by Modify or Add, which is then typed into the target
    ''' form's filter or parent box. Refresh declares a local TreeNode with the same name, so it
    ''' never touches this field.
    ''' </summary>
    Dim NodeText As String
    Private Sub FrmListOfInventory_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The size is set again on every activation, so the form returns to 700 by 600 each time
        ' it gets focus, even after the user resizes it.
        Me.Width = 700
        Me.Height = 600
        WindowState = FormWindowState.Normal
        ' Minimizing the other child windows here keeps this form in front each time it is
        ' activated.
        VisibleSep()
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MdiParent = MainForm
        MainForm.Show()
    End Sub

    Private Sub FrmListOfInventory_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmListOfInventory_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub FrmListOfInventory_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 700
        Me.Height = 600
        ' Without a head-office connection the tree cannot be built, so the form closes as soon as
        ' it loads.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
        End If
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        ' Every open form is minimized except one tagged "mainform" and any form whose Name equals
        ' this form's Name. Because the match is by Name, a second instance of this same form also
        ' stays open.
        For Each frm In Application.OpenForms
            If Not Trim(frm.Tag) = "mainform" And Not Trim(frm.Name) = Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If

        Next
    End Sub
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' The connection is checked again because HeadMainCon is shared and may have been closed
        ' or changed since Load.
        HoConChk()
        If HoCon = False Then
            MsgBox("Head Office Not Set")
            Me.Close()
            ' Exit Sub is needed because Close does not stop this handler, and the queries below
            ' would otherwise run on a failed connection.
            Exit Sub
        End If
        ' The tree is rebuilt from scratch, so the indexes I, A, B, C, D and F below match both
        ' the row index and the child-node index at each level.
        ProductList.Nodes.Clear()
        Dim NodeText As New TreeNode

        Dim A, B, C, D, F, I As Integer
        Dim CmdAccGroup As New SqlClient.SqlCommandBuilder
        Dim AdpAccGroup As New SqlClient.SqlDataAdapter
        Dim TblAccGroup As New DataTable
        TblAccGroup = New DataTable

        Dim CmdProLedger As New SqlClient.SqlCommandBuilder
        Dim AdpProLedger As New SqlClient.SqlDataAdapter
        Dim TblProLedger As New DataTable
        TblProLedger = New DataTable

        Dim CmdProGrp As New SqlClient.SqlCommandBuilder
        Dim AdpProGrp As New SqlClient.SqlDataAdapter
        Dim TblProGrp As New DataTable
        TblProGrp = New DataTable

        Dim CmdSubProName As New SqlClient.SqlCommandBuilder
        Dim AdpSubProName As New SqlClient.SqlDataAdapter
        Dim TblSubProName As New DataTable
        TblSubProName = New DataTable

        Dim CmdProfitName As New SqlClient.SqlCommandBuilder
        Dim AdpProfitName As New SqlClient.SqlDataAdapter
        Dim TblProProfitName As New DataTable
        TblProProfitName = New DataTable

        Dim CmdBud As New SqlClient.SqlCommandBuilder
        Dim AdpBud As New SqlClient.SqlDataAdapter
        Dim TblBud As New DataTable
        TblBud = New DataTable

        TblAccGroup = New DataTable
        ' Rows whose Active is 'N' are left out; a null Active counts as active through isnull.
        ' The same filter is used at every level below.
        AdpAccGroup = New SqlClient.SqlDataAdapter("Select distinct MetalName Name,Metal_Code Code from Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", HeadMainCon)
        CmdAccGroup = New SqlClient.SqlCommandBuilder(AdpAccGroup)

        AdpAccGroup.Fill(TblAccGroup)
        With ProductList
            For I = 0 To TblAccGroup.Rows.Count - 1
                ' Each level gets a suffix in its text and its own colour. For example, a Metal
                ' row named " Gold " with code 1 becomes a blue root node "Gold(ME)" with Tag 1.
                NodeText = New TreeNode(Trim(TblAccGroup.Rows(I).Item("Name") & "") + "(ME)")
                .Nodes.Add(NodeText)
                ' Val(... & "") turns a null code into 0. A node tagged 0 is then rejected by
                ' Modify and Add.
                .Nodes(I).Tag = Val(TblAccGroup.Rows(I).Item("Code") & "")
                ' This Name string is the key that cmdModify and cmdAdd compare against, so
                ' changing it here breaks their dispatch.
                .Nodes(I).Name = "METAL"
                .Nodes(I).ForeColor = Color.Blue

                TblProLedger = New DataTable
                ' Stock types are fetched for each metal in turn, filtered by the metal's code, so
                ' each level costs one query per parent row.
                AdpProLedger = New SqlClient.SqlDataAdapter("Select distinct StockType Name,StockTypeCode Code from StockType with (nolock) where Metal_Code=" & Val(TblAccGroup.Rows(I).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", HeadMainCon)
                CmdProLedger = New SqlClient.SqlCommandBuilder(AdpProLedger)
                AdpProLedger.Fill(TblProLedger)
                For A = 0 To TblProLedger.Rows.Count - 1
                    .Nodes(I).Nodes.Add(New TreeNode(Trim(TblProLedger.Rows(A).Item("Name") & "") + "(ST)"))
                    .Nodes(I).Nodes(A).Tag = Val(TblProLedger.Rows(A).Item("Code") & "")
                    .Nodes(I).Nodes(A).Name = "STOCKTYPE"
                    .Nodes(I).Nodes(A).ForeColor = Color.Red
                    TblProGrp = New DataTable
                    AdpProGrp = New SqlClient.SqlDataAdapter("Select distinct StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where StockTypeCode=" & Val(TblProLedger.Rows(A).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", HeadMainCon)
                    CmdProGrp = New SqlClient.SqlCommandBuilder(AdpProGrp)
                    AdpProGrp.Fill(TblProGrp)
                    For B = 0 To TblProGrp.Rows.Count - 1
                        .Nodes(I).Nodes(A).Nodes.Add(New TreeNode(Trim(TblProGrp.Rows(B).Item("Name") & "") + "(SG)"))
                        .Nodes(I).Nodes(A).Nodes(B).Tag = Val(TblProGrp.Rows(B).Item("Code") & "")
                        .Nodes(I).Nodes(A).Nodes(B).Name = "STOCKGROUP"
                        .Nodes(I).Nodes(A).Nodes(B).ForeColor = Color.Green

                        TblSubProName = New DataTable
                        AdpSubProName = New SqlClient.SqlDataAdapter("Select distinct ProductGroup Name,ProductGroupCode Code from ProductGroup with (nolock) where StockGroupCode=" & Val(TblProGrp.Rows(B).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", HeadMainCon)
                        CmdSubProName = New SqlClient.SqlCommandBuilder(AdpSubProName)
                        AdpSubProName.Fill(TblSubProName)
                        For C = 0 To TblSubProName.Rows.Count - 1
                            .Nodes(I).Nodes(A).Nodes(B).Nodes.Add(New TreeNode(Trim(TblSubProName.Rows(C).Item("Name") & "") + "(PG)"))
                            .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Tag = Val(TblSubProName.Rows(C).Item("Code") & "")
                            .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Name = "PRODUCTGROUP"
                            .Nodes(I).Nodes(A).Nodes(B).Nodes(C).ForeColor = Color.DarkViolet

                            TblProProfitName = New DataTable
                            AdpProfitName = New SqlClient.SqlDataAdapter("Select distinct ProName Name,ProCode Code from Product with (nolock) where ProductGroupCode=" & Val(TblSubProName.Rows(C).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", HeadMainCon)
                            CmdProfitName = New SqlClient.SqlCommandBuilder(AdpProfitName)
                            AdpProfitName.Fill(TblProProfitName)
                            For D = 0 To TblProProfitName.Rows.Count - 1
                                .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes.Add(New TreeNode(Trim(TblProProfitName.Rows(D).Item("Name") & "") + "(PS)"))
                                .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Tag = Val(TblProProfitName.Rows(D).Item("Code") & "")
                                ' Rows from the Product table are keyed PRODUCTSUBGROUP here. The
                                ' Modify and Add handlers rely on this mapping when they query the
                                ' Product table for that key.
                                .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Name = "PRODUCTSUBGROUP"
                                .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).ForeColor = Color.Black

                                TblBud = New DataTable
                                ' subshname is fetched alongside the name and shown in brackets in
                                ' the leaf node's text.
                                AdpBud = New SqlClient.SqlDataAdapter("Select distinct subshname,SubProName Name,SubCode Code from SubProduct with (nolock) where ProCode=" & Val(TblProProfitName.Rows(D).Item("Code") & "") & " and  isnull(Active,'')<>'N' Order by Name", HeadMainCon)
                                CmdBud = New SqlClient.SqlCommandBuilder(AdpBud)
                                AdpBud.Fill(TblBud)
                                For F = 0 To TblBud.Rows.Count - 1
                                    ' For example, SubProName "Ring" with subshname "RG" gives the
                                    ' leaf text "Ring(PR)[RG]". Leaves are keyed PRODUCT even
                                    ' though they come from SubProduct.
                                    .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Nodes.Add(New TreeNode(Trim(TblBud.Rows(F).Item("Name") & "") + "(PR)" + "[" + Trim(TblBud.Rows(F).Item("SubShName") & "") + "]"))
                                    .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Nodes(F).Tag = Val(TblBud.Rows(F).Item("Code") & "")
                                    .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Nodes(F).Name = "PRODUCT"
                                    .Nodes(I).Nodes(A).Nodes(B).Nodes(C).Nodes(D).Nodes(F).ForeColor = Color.DarkCyan
                                Next
                            Next
                        Next
                    Next
                Next
            Next
        End With
    End Sub

    Private Sub HoConChk()
        ' Any failure while closing, resetting or opening jumps to L0, so the error is reported in
        ' a message box instead of being raised.
        On Error GoTo L0

        ' HoCon is cleared first so that a failure at any later step leaves it False for the
        ' caller.
        HoCon = False
        ' The connection string can only be changed on a closed connection, so an open or broken
        ' connection is closed first.
        If HeadMainCon.State <> ConnectionState.Closed Then HeadMainCon.Close()
        HeadMainCon.ConnectionString = HeadMainStr
        HeadMainCon.Open()
        HoCon = True
        Exit Sub
L0:
        ' HoCon is not set on this path, so it stays False from the first step.
        MsgBox(Err.Description)
    End Sub

    Private Sub cmdCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCollapse.Click
        ProductList.CollapseAll()
    End Sub

    Private Sub cmdExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExpand.Click
        ProductList.ExpandAll()
    End Sub

    Private Sub ProductList_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ProductList.AfterSelect
        ' Tag holds the Double returned by Val and is narrowed to Integer here. A click on an
        ' empty area raises no AfterSelect, so the previous selection is kept.
        NodeCodes = e.Node.Tag
        NodeTable = e.Node.Name
    End Sub

    Private Sub ProductList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductList.Click
    End Sub

    Private Sub cmdModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModify.Click
        ' Both a non-zero code and a level key are required, so a node tagged 0 is treated as no
        ' selection.
        If Not Val(NodeCodes) = 0 And Not Trim(NodeTable) = "" Then
            Dim I As Integer = 0
            Dim RsSearch As SqlClient.SqlDataReader
            If UCase(Trim(NodeTable)) = "METAL" Then
                ' Lookups here use MainCon, whereas the tree was built from HeadMainCon. A code
                ' with no matching row in MainCon falls through to "Invalid Selection".
                RsSearch = SKDATA("Select * from Metal S where Metal_Code=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!MetalName & "")
                    ' The master form is opened through its menu item, and the handler then works
                    ' on that form's default instance.
                    MainForm.MnuMetal.PerformClick()
                    FrmMetal.cmdAdd_Click(FrmMetal.cmdAdd, SKClick)
                    ' Grid rows are scanned from row 1, matching the Code column against the
                    ' selected code. The first match becomes the current row, and the scan stops
                    ' there.
                    For I = 1 To FrmMetal.Msf.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmMetal.Msf.Item(I, "Code") & "") Then
                            FrmMetal.Msf.Row = I
                            FrmMetal.Msf.Col = 1
                            FrmMetal.Msf.Focus()
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                ' For a stock type, the subquery returns its parent metal's name. That name is
                ' typed into the stock type form's metal filter, so the grid lists the siblings
                ' that include the selected row.
                RsSearch = SKDATA("Select (select top 1 MetalName from Metal where Metal_Code=S.Metal_code) MetalName,* from StockType S where StockTypeCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!MetalName & "")
                    MainForm.MnuStockType.PerformClick()
                    FrmStockType.CboMetalV.Text = NodeText
                    ' The KeyDown handler is called directly with the shared E1 argument so the
                    ' form reacts as if a key had been pressed in the combo.
                    FrmStockType.CboMetalV_KeyDown(FrmStockType.CboMetalV, E1)
                    For I = 1 To FrmStockType.Msf.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmStockType.Msf.Item(I, "Code") & "") Then
                            FrmStockType.Msf.Row = I
                            FrmStockType.Msf.Col = 1
                            FrmStockType.Msf.Focus()
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                ' The parent stock type's name is looked up so it can be placed in the stock group
                ' form's filter box before the grid is searched.
                RsSearch = SKDATA("Select (select top 1 StockType from StockType where StockTypeCode=S.StockTypecode) StockType,* from StockGroup S where StockGroupCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!StockType & "")
                    MainForm.MnuStockGroup.PerformClick()
                    FrmStockGroup.CboStockTypeV.Text = NodeText
                    For I = 1 To FrmStockGroup.Msf.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmStockGroup.Msf.Item(I, "Code") & "") Then
                            FrmStockGroup.Msf.Row = I
                            FrmStockGroup.Msf.Col = 1
                            FrmStockGroup.Msf.Focus()
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                ' Same pattern one level down: the parent stock group's name goes into the product
                ' group form's filter.
                RsSearch = SKDATA("Select (select top 1 StockGroup from StockGroup where StockGroupCode=S.StockGroupcode) StockGroup,* from ProductGroup S where ProductGroupCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!StockGroup & "")
                    MainForm.MnuProductGroup.PerformClick()
                    FrmProductGroup.CboStockGroupV.Text = NodeText
                    For I = 1 To FrmProductGroup.Msf.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmProductGroup.Msf.Item(I, "Code") & "") Then
                            FrmProductGroup.Msf.Row = I
                            FrmProductGroup.Msf.Col = 1
                            FrmProductGroup.Msf.Focus()
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' For a node keyed PRODUCTSUBGROUP, the record comes from Product and its parent
                ' product group's name is used as the filter.
                RsSearch = SKDATA("Select (select top 1 ProductGroup from ProductGroup where ProductGroupcode=S.ProductGroupcode) ProductGroup,* from Product S where ProCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!ProductGroup & "")
                    MainForm.MnuProductSubGroup.PerformClick()
                    FrmProductSubGroup.TxtProductSubGroupV.Text = NodeText
                    ' The form is switched to modify mode before its MsfView grid is scanned, and
                    ' rows are matched on the ProCode column rather than Code.
                    FrmProductSubGroup.RadioModify.Checked = True
                    FrmProductSubGroup.RadioModify_Click(FrmProductSubGroup.RadioModify, SKClick)
                    For I = 1 To FrmProductSubGroup.MsfView.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmProductSubGroup.MsfView.Item(I, "ProCode") & "") Then
                            FrmProductSubGroup.MsfView.Row = I
                            FrmProductSubGroup.MsfView.Col = 1
                            FrmProductSubGroup.MsfView.Focus()
                            ' After the matching row is focused, its KeyDown handler is called
                            ' with E1 so the row is acted on without another keystroke.
                            FrmProductSubGroup.MsfView_KeyDown(FrmProductSubGroup.MsfView, E1)
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' For a leaf node, the parent Product's ProName is looked up, placed in the
                ' product form's filter and used to load its grid.
                RsSearch = SKDATA("Select (select top 1 ProName from Product where Procode=S.Procode) ProName,* from SubProduct S where SubCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!ProName & "")
                    MainForm.MnuProduct.PerformClick()
                    FrmProduct.CboProductv.Text = NodeText
                    FrmProduct.CboProductv_KeyDown(FrmProduct.CboProductv, E1)
                    For I = 1 To FrmProduct.Msf.Rows.Count - 1
                        If Val(NodeCodes) = Val(FrmProduct.Msf.Item(I, "Code") & "") Then
                            FrmProduct.Msf.Row = I
                            FrmProduct.Msf.Col = 1
                            FrmProduct.Msf.Focus()
                            Exit For
                        End If
                    Next
                Else
                    MsgBox("Invalid Selection")
                End If
            End If

        Else
            ' Reached when no node is selected yet, or when the selected node's code is 0.
            MsgBox("Select Valid One", MsgBoxStyle.Information, "LANVALIO")
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' Add opens the form for the level below the selected node, with the selected record's
        ' name filled in as the parent, so a new child is created under it.
        If Not Val(NodeCodes) = 0 And Not Trim(NodeTable) = "" Then
            Dim RsSearch As SqlClient.SqlDataReader
            If UCase(Trim(NodeTable)) = "METAL" Then
                RsSearch = SKDATA("Select * from Metal where Metal_Code=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!MetalName & "")
                    ' Under a metal the child is a stock type, so the stock type form is opened
                    ' and put into add mode. The metal name is assigned after the add handler
                    ' runs.
                    MainForm.MnuStockType.PerformClick()
                    FrmStockType.cmdAdd_Click(FrmStockType.cmdAdd, SKClick)
                    FrmStockType.CboMetalV.Text = NodeText
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "STOCKTYPE" Then
                RsSearch = SKDATA("Select * from STOCKTYPE where STOCKTYPECode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!STOCKTYPE & "")
                    MainForm.MnuStockGroup.PerformClick()
                    ' Under a stock type, the stock group form is opened in add mode with this
                    ' stock type as its parent.
                    FrmStockGroup.cmdAdd_Click(FrmStockGroup.cmdAdd, SKClick)
                    FrmStockGroup.CboStockTypeV.Text = NodeText
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "STOCKGROUP" Then
                RsSearch = SKDATA("Select * from STOCKGROUP where STOCKGROUPCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!STOCKGROUP & "")
                    MainForm.MnuProductGroup.PerformClick()
                    ' Under a stock group, the product group form is opened in add mode with this
                    ' stock group as its parent.
                    FrmProductGroup.cmdAdd_Click(FrmProductGroup.cmdAdd, SKClick)
                    FrmProductGroup.CboStockGroupV.Text = NodeText
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTGROUP" Then
                MainForm.MnuProductSubGroup.PerformClick()
                RsSearch = SKDATA("Select * from ProductGroup where ProductGroupCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!ProductGroup & "")
                    MainForm.MnuProductSubGroup.PerformClick()
                    ' The product group name is entered and its KeyDown handler is called before
                    ' New mode is chosen, so the form has its group set when entry starts at
                    ' TxtProduct.
                    FrmProductSubGroup.CboProductGroup.Text = NodeText
                    FrmProductSubGroup.CboProductGroup_KeyDown(FrmProductSubGroup.CboProductGroup, E1)
                    FrmProductSubGroup.RadioNew.Checked = True
                    FrmProductSubGroup.RadioNew_Click(FrmProductSubGroup.RadioNew, SKClick)
                    FrmProductSubGroup.TxtProduct.Focus()
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCTSUBGROUP" Then
                ' Under a node keyed PRODUCTSUBGROUP, a row from the Product table, the product
                ' form is filtered by its ProName and then put into add mode.
                RsSearch = SKDATA("Select * from Product where ProCode=" & Val(NodeCodes), MainCon)
                If RsSearch.Read Then
                    NodeText = Trim(RsSearch!ProName & "")
                    MainForm.MnuProduct.PerformClick()
                    FrmProduct.CboProductv.Text = NodeText
                    FrmProduct.CboProductv_KeyDown(FrmProduct.CboProductv, E1)
                    FrmProduct.cmdAdd_Click(FrmProduct.cmdAdd, SKClick)
                Else
                    MsgBox("Invalid Selection")
                End If
            ElseIf UCase(Trim(NodeTable)) = "PRODUCT" Then
                ' Leaf nodes have no level beneath them, so adding under them is refused.
                MsgBox("Not Allow Add This Step", MsgBoxStyle.Information, "LANVALIO")
            End If

        Else
            MsgBox("Select Valid One", MsgBoxStyle.Information, "LANVALIO")
        End If
    End Sub
End Class
