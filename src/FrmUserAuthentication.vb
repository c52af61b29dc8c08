' Builds a checkable TreeView (ProductList) that mirrors the visible items of MainForm's
' SKMainMenu, so each menu command appears as a node carrying that menu item's Tag. FillTreeView
' walks the top-level items and hands each one to a chain of level-specific scanners, ScanSubItems
' through ScanSubMenuItems4. These scanners find the current parent node through shared index
' fields that hold the path from the root. From the seventh level down, ScanDeeperItems recurses
' with node references instead. Scanner errors come back through the ScanMenu and ErrDesc fields,
' and the AfterCheck handler keeps check states consistent between parents and children.
Imports OBVITO.conset
Public Class FrmUserAuthentication
    Dim StrMnuName As String
    Dim StrMnuText As String
    Dim StrSubMenuText As String
    Dim ScanMenu As Boolean
    Dim ErrDesc As String
    ''' <summary>
    ''' Counts every menu item visited across all levels, including hidden ones, so after a fill it
    ''' is larger than the node count whenever items are hidden; only FillTreeView resets it.
    ''' </summary>
    Private MenuID As Integer

    ''' <summary>
    ''' Path indices of the node being filled: MainMnuID picks the top node, SubMenuID its child,
    ''' and SubMnuId to SubMnuId4 go one level deeper each. Each scanner resets its own index to -1
    ''' and raises it before adding a node, so the index equals the position of the node just added.
    ''' Deeper scanners rely on the outer indices staying fixed while they run.
    ''' </summary>
    Private MainMnuID As Integer
    Private SubMenuID As Integer
    Private SubMnuId As Integer
    Private SubMnuId1 As Integer
    Private SubMnuId2 As Integer
    Private SubMnuId3 As Integer
    Private SubMnuId4 As Integer
    Dim StrColumn As String
    Dim StrInsert As String
    Dim HoCon As Boolean
    Private Saved As Boolean

    Dim NodeCodes As String
    Dim NodeTable As String
    Dim NodeText As String

    ''' <summary>
    ''' Each activation restores the fixed size and normal window state, then minimizes the other
    ''' open forms so this one stays in front.
    ''' </summary>
    Private Sub FrmUserAuthentication_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Me.Width = 1250 : Me.Height = 650
        WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    ''' <summary>
    ''' MdiParent is set before the form is ever shown, so it opens as a child window inside
    ''' MainForm; MainForm is shown here so that the container is visible too.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = MainForm
        MainForm.Show()

    End Sub

    Private Sub FrmUserAuthentication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 1250 : Me.Height = 650
    End Sub

    ''' <summary>
    ''' Forms whose Tag is "mainform" and any form with this form's Name are left alone, so the
    ''' container and this form keep their state; every other open form is minimized.
    ''' </summary>
    Private Sub VisibleSep()
        For Each FrmSav As Form In Application.OpenForms
            If Trim(FrmSav.Tag) <> "mainform" And Trim(FrmSav.Name) <> Me.Name Then
                FrmSav.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    ''' <summary>
    ''' The tree is only rebuilt here, so it reflects menu visibility at the moment of the click.
    ''' </summary>
    Private Sub cmdRefresh_Click(sender As Object, e As EventArgs) Handles cmdRefresh.Click
        FillTreeView()
    End Sub


    Private Sub FillTreeView()
        company(compcode)
        ' MenuID counts from zero on every rebuild, and Nodes.Clear drops the previous tree,
        ' including its check states.
        MenuID = 0
        With ProductList
            Dim Node As New TreeNode
            .Nodes.Clear()
            ' Starts at -1 so the first visible top item gets index 0, and hidden items do not
            ' advance it. Example: with items A (visible), B (hidden) and C (visible), MenuID goes
            ' 1, 2, 3, but MainMnuID goes 0 then 1, so C lands at Nodes(1).
            MainMnuID = -1
            SubMenuID = -1
            ' Only visible top items get a node; a hidden top menu is skipped together with
            ' everything under it.
            For Each LoadMainMenu As System.Windows.Forms.MenuItem In MainForm.SKMainMenu.MenuItems
                MenuID = MenuID + 1
                If LoadMainMenu.Visible = True Then
                    MainMnuID = MainMnuID + 1
                    StrMnuName = LoadMainMenu.Tag
                    StrMnuText = LoadMainMenu.Text
                    Node = New TreeNode(StrMnuText)
                    .Nodes.Add(Node)
                    ' MainMnuID equals the position of the node just added, so this addresses the
                    ' new node. The Name "METAL" and blue color mark the top level.
                    .Nodes(MainMnuID).Tag = StrMnuName
                    .Nodes(MainMnuID).Name = "METAL"
                    .Nodes(MainMnuID).ForeColor = Color.Blue
                    ' Error state is cleared for each top-level item, so a failure under one top
                    ' menu gives one message and the loop moves on to the next top menu.
                    StrSubMenuText = ""
                    ScanMenu = False
                    ErrDesc = ""
                    ScanSubItems(LoadMainMenu)
                    ' The message appears only when the scanner ended through its error handler,
                    ' which leaves ScanMenu False with ErrDesc filled; a normal finish sets
                    ' ScanMenu True.
                    If ScanMenu = False And Trim(ErrDesc) <> "" Then
                        MsgBox(ErrDesc, MsgBoxStyle.Exclamation)
                    End If
                End If
            Next
        End With
    End Sub


    'level 1
    Dim LVLCOUNT1 As Integer
    ''' <summary>
    ''' First level under a top menu: adds a red "STOCKTYPE" child under Nodes(MainMnuID) for each
    ''' visible item. Items with their own submenus are sent on to ScanSubMenuItems. Parent and leaf
    ''' items get identical nodes; the branch only decides whether to descend, and hidden items'
    ''' children are never visited.
    ''' </summary>
    Private Sub ScanSubItems(ByVal menuItem As System.Windows.Forms.MenuItem)
        ' A runtime error here, or one raised in a called scanner without its own active handler,
        ' jumps to ERR1 and ends this call. The remaining items of this top menu are then left out
        ' of the tree.
        On Error GoTo ERR1
        LVLCOUNT1 = LVLCOUNT1 + 1
        ' Reset on each call because numbering restarts under each top node.
        SubMenuID = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMenuID = SubMenuID + 1
                    StrSubMenuText = CurrentItem.Text
                    ProductList.Nodes(MainMnuID).Nodes.Add(New TreeNode(StrSubMenuText))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Name = "STOCKTYPE"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).ForeColor = Color.Red
                    ScanMenu = False
                    ScanSubMenuItems(CurrentItem)
                    ' ScanSubMenuItems sets ScanMenu True at its normal end and False in its own
                    ' handler. This check therefore catches failures in that level and stops
                    ' scanning the rest of this top menu, after which FillTreeView shows ErrDesc.
                    If ScanMenu = False And Trim(ErrDesc) <> "" Then
                        Exit Sub
                    End If
                    ScanMenu = False
                Else
                    SubMenuID = SubMenuID + 1
                    StrSubMenuText = CurrentItem.Text
                    ProductList.Nodes(MainMnuID).Nodes.Add(New TreeNode(StrSubMenuText))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Name = "STOCKTYPE"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).ForeColor = Color.Red
                    ScanMenu = False
                End If
                StrSubMenuText = ""
            Else

            End If

        Next
        LVLCOUNT1 = LVLCOUNT1 - 1
        ScanMenu = True
        Exit Sub
' Error path: records the message for FillTreeView and marks the scan as failed.
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level2
    Dim LVLCOUNT2 As Integer
    ''' <summary>
    ''' Second level: adds green "STOCKGROUP" nodes under Nodes(MainMnuID).Nodes(SubMenuID), using
    ''' the indices the caller left set. Items with submenus go on to ScanSubMenuItems1.
    ''' </summary>
    Private Sub ScanSubMenuItems(ByVal menuItem As System.Windows.Forms.MenuItem)
        On Error GoTo ERR1
        LVLCOUNT2 = LVLCOUNT2 + 1
        ' SubMnuId restarts for every parent passed in, because the new children are counted from
        ' the first position of that parent's node list.
        SubMnuId = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMnuId = SubMnuId + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).ForeColor = Color.Green
                    ' This level and the deeper ones do not check ScanMenu after the inner call
                    ' returns. A level that completes its loop sets ScanMenu True again on exit.
                    ScanSubMenuItems1(CurrentItem)
                Else
                    SubMnuId = SubMnuId + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).ForeColor = Color.Green
                End If
            End If

        Next
        LVLCOUNT2 = LVLCOUNT2 - 1
        ScanMenu = True
        Exit Sub
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level3
    Dim LVLCOUNT3 As Integer
    ''' <summary>
    ''' Third level, the same pattern one index deeper: dark violet nodes are located through
    ''' SubMnuId, and SubMnuId1 numbers the new children.
    ''' </summary>
    Private Sub ScanSubMenuItems1(ByVal menuItem As System.Windows.Forms.MenuItem)
        On Error GoTo ERR1
        LVLCOUNT3 = LVLCOUNT3 + 1
        SubMnuId1 = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMnuId1 = SubMnuId1 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).ForeColor = Color.DarkViolet
                    ScanSubMenuItems2(CurrentItem)
                Else
                    SubMnuId1 = SubMnuId1 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).ForeColor = Color.DarkViolet

                End If
            End If

        Next
        LVLCOUNT3 = LVLCOUNT3 - 1
        ScanMenu = True
        Exit Sub
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level4
    Dim LVLCOUNT4 As Integer
    ''' <summary>
    ''' Fourth level: black nodes are addressed through SubMnuId1 and numbered with SubMnuId2, and
    ''' submenus go to ScanSubMenuItems3.
    ''' </summary>
    Private Sub ScanSubMenuItems2(ByVal menuItem As System.Windows.Forms.MenuItem)
        On Error GoTo ERR1
        LVLCOUNT4 = LVLCOUNT4 + 1
        SubMnuId2 = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMnuId2 = SubMnuId2 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).ForeColor = Color.Black
                    ScanSubMenuItems3(CurrentItem)
                Else
                    SubMnuId2 = SubMnuId2 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).ForeColor = Color.Black

                End If
            End If

        Next
        LVLCOUNT4 = LVLCOUNT4 - 1
        ScanMenu = True
        Exit Sub
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level5
    Dim LVLCOUNT5 As Integer
    ''' <summary>
    ''' Fifth level: dark cyan nodes are addressed through SubMnuId2 and numbered with SubMnuId3,
    ''' and submenus go to ScanSubMenuItems4.
    ''' </summary>
    Private Sub ScanSubMenuItems3(ByVal menuItem As System.Windows.Forms.MenuItem)
        On Error GoTo ERR1
        LVLCOUNT5 = LVLCOUNT5 + 1
        SubMnuId3 = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMnuId3 = SubMnuId3 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).ForeColor = Color.DarkCyan
                    ScanSubMenuItems4(CurrentItem)
                Else
                    SubMnuId3 = SubMnuId3 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).ForeColor = Color.DarkCyan

                End If
            End If

        Next
        LVLCOUNT5 = LVLCOUNT5 - 1
        ScanMenu = True
        Exit Sub
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level6
    Dim LVLCOUNT6 As Integer
    ''' <summary>
    ''' Sixth level: dark goldenrod nodes are addressed through SubMnuId3 and numbered with
    ''' SubMnuId4. It is the last level that uses index fields; below it the node itself is passed
    ''' down.
    ''' </summary>
    Private Sub ScanSubMenuItems4(ByVal menuItem As System.Windows.Forms.MenuItem)
        On Error GoTo ERR1
        LVLCOUNT6 = LVLCOUNT6 + 1
        SubMnuId4 = -1
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                If CurrentItem.IsParent Then
                    SubMnuId4 = SubMnuId4 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).ForeColor = Color.DarkGoldenrod
                    ' Passing the node just added lets ScanDeeperItems attach children to it
                    ' directly, so no more index fields are needed and depth has no fixed limit.
                    ScanDeeperItems(CurrentItem, ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4))
                Else
                    SubMnuId4 = SubMnuId4 + 1
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes.Add(New TreeNode(CurrentItem.Text))
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).Tag = CurrentItem.Tag
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).Name = "STOCKGROUP"
                    ProductList.Nodes(MainMnuID).Nodes(SubMenuID).Nodes(SubMnuId).Nodes(SubMnuId1).Nodes(SubMnuId2).Nodes(SubMnuId3).Nodes(SubMnuId4).ForeColor = Color.DarkGoldenrod
                End If
            End If

        Next
        LVLCOUNT6 = LVLCOUNT6 - 1
        ScanMenu = True
        Exit Sub
ERR1:
        ErrDesc = Err.Description
        ScanMenu = False
    End Sub
    'level7 and deeper
    Private Sub ScanDeeperItems(ByVal menuItem As System.Windows.Forms.MenuItem, ByVal parentNode As TreeNode)
        For Each CurrentItem As System.Windows.Forms.MenuItem In menuItem.MenuItems
            MenuID = MenuID + 1
            If CurrentItem.Visible = True Then
                Dim ChildNode As New TreeNode(CurrentItem.Text)
                ChildNode.Tag = CurrentItem.Tag
                ChildNode.Name = "STOCKGROUP"
                ChildNode.ForeColor = Color.DarkGoldenrod
                parentNode.Nodes.Add(ChildNode)
                If CurrentItem.IsParent Then ScanDeeperItems(CurrentItem, ChildNode)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Only mouse or keyboard checks cascade to descendants. The Checked changes made by CUchkall,
    ''' UnCheckParentNodes and CuChild raise AfterCheck again with a different Action, so they skip
    ''' the cascade but still run the ancestor updates. Any exception is swallowed, which can leave
    ''' the tree partly updated.
    ''' </summary>
    Private Sub ProductList_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ProductList.AfterCheck
        Try
            Dim IChked As Boolean = e.Node.Checked
            If e.Action = TreeViewAction.ByMouse Or e.Action = TreeViewAction.ByKeyboard Then CUchkall(e.Node, IChked)
            ' Order matters: an uncheck first clears every ancestor, then CuChild recomputes the
            ' immediate parent from its siblings.
            UnCheckParentNodes(e.Node)
            CuChild(e.Node)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Makes the parent checked exactly when all of its children are checked. Example: a parent has
    ''' children X, Y and Z, with X and Y checked; checking Z keeps CIchk True and checks the
    ''' parent, while unchecking any one child sets it False. The parent's change raises AfterCheck
    ''' for the parent, which repeats this one level up.
    ''' </summary>
    Private Sub CuChild(ByVal iNode As TreeNode)
        Try
            Dim CIchk As Boolean = True
            If iNode.Parent IsNot Nothing Then
                For Each Cnode As TreeNode In iNode.Parent.Nodes
                    If Cnode.Checked = False Then CIchk = False
                Next
                iNode.Parent.Checked = CIchk
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets every descendant, not only direct children, to COU by recursing depth-first; on a leaf
    ''' the loop does nothing.
    ''' </summary>
    Private Sub CUchkall(ByVal iNode As TreeNode, ByVal COU As Boolean)
        Try
            Dim Cduchk As TreeNode
            If iNode.Nodes IsNot Nothing Then
                For Each Cduchk In iNode.Nodes
                    Cduchk.Checked = COU
                    CUchkall(Cduchk, COU)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Walks up from an unchecked node and clears each ancestor; a checked node or a root node ends
    ''' the walk at once.
    ''' </summary>
    Private Sub UnCheckParentNodes(ByVal iNode As TreeNode)
        Try
            If iNode.Checked = False AndAlso iNode.Parent IsNot Nothing Then
                iNode.Parent.Checked = False
                UnCheckParentNodes(iNode.Parent)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ProductList_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles ProductList.AfterSelect
    End Sub
End Class
