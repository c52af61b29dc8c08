' A reorder-level screen that loads the branch, product-group, tag-type, designer and size pick
' lists, then shows existing reorder rows in the Msf grid, filtered by whatever is checked in
' those lists. Add clears the entry boxes, runs FillDatas with filters and then reloads the pick
' lists. FillDatas builds one SQL string and binds its result to the grid. The weight and piece
' text boxes pass focus along a fixed Enter-key chain. Each handled control calls BackColorSk with
' 1 when entered, and some also call it with 0 when left.
Imports System.Data.SqlClient
Partial Public Class FrmReOrderLevelS
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdReport As System.Windows.Forms.Button

    Dim r As Integer = 0
    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsd As New DataTable
    ''' <summary>
    ''' Runs each time the form gains focus, so the size and key preview are set again and the other
    ''' windows are minimized again, not only on first load.
    ''' </summary>
    Private Sub FrmReOrderLevelS_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        VisibleSep()
    End Sub
    ''' <summary>
    ''' Minimizes every open form except one tagged "mainform" and one whose Name matches this
    ''' form's Name, so this screen is left alone on view.
    ''' </summary>
    Private Sub VisibleSep()
        For Each F As Form In Application.OpenForms
            If (Trim(F.Tag) <> "mainform") And (Trim(F.Name) <> Me.Name) Then
                F.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub
    ''' <summary>
    ''' The pick lists are filled from tables, each query skipping rows marked inactive. The
    ''' designer list instead takes customers not flagged in de whose Category contains SMITH,
    ''' VENDOR or DEALER.
    ''' </summary>
    Private Sub FrmReOrderLevelS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True
        Dim tp As New ToolTip
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL")
        LstProductGroup = conset.FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        LstTagType = conset.FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "ALL")
        LstDesigner = conset.FillCheckedListBox(LstDesigner, "select CusName Name,cuscode Code from Customer where isnull(de,'')<>'Y' and (isnull(Category,'') like '%SMITH%' or isnull(Category,'') like '%VENDOR%' or isnull(Category,'') like '%DEALER%') order by cusname", conset.MainCon, "ALL")
        LstSize = conset.FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "ALL")
    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub
 
    ''' <summary>
    ''' LstSize acts as a drop-down: it grows to 191 pixels while focused and shrinks back to 21 on
    ''' leave.
    ''' </summary>
    Private Sub LstSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Enter
        BackColorSk(sender, 1)
        LstSize.Height = 191
    End Sub

    Private Sub LstSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSize.Leave
        BackColorSk(sender, 0)
        LstSize.Height = 21
    End Sub

    Private Sub LstAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Click

        ' The list's Add item runs exactly the same path as the Add button.
        Call CmdAdd_Click(CmdAdd, e)
    End Sub

    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        ' EntMode 1 marks the screen as being in add mode for code that reads that shared value.
        MsfReport.Visible = False
        EntMode = 1
        Call cls()
        ' FillDatas reads the checks as they are now, before the lists are refilled below, so the
        ' grid reflects the selection made before Add was pressed. The designer list is not
        ' refilled here.
        Call FillDatas(True)
        LstBranch = conset.FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL")
        LstProductGroup = conset.FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' order by Name", conset.MainCon, "ALL")
        LstTagType = conset.FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", conset.MainCon, "ALL")
        LstSize = conset.FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", conset.MainCon, "ALL")
        LstProductGroup.Focus()
    End Sub

    ''' <summary>
    ''' Builds the reorder query, adds an IN filter for each pick list with real selections when
    ''' Filters is True, and binds the result to Msf. ProductGroup is looked up through SubProduct,
    ''' then Product, then ProductGroup, and BranchName through Branch, each with a correlated Top 1
    ''' subquery per row.
    ''' </summary>
    Private Sub FillDatas(ByVal Filters As Boolean)
        With Msf
            Dim con As New SqlConnection
            con.ConnectionString = conset.MainStr
            Dim cmd As SqlDataAdapter
            Dim ds As DataSet
            Dim Str As String = ""
            Str = "Select 0 SNo,(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode)))"
            Str = Str & "ProductGroup,"
            Str = Str & "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,Ranges,MinPcs,MaxPcs,FromWeight,ToWeight,"
            Str = Str & "(select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,Branch,Rno,RefNo,SubCode "
            Str = Str & " from reorder D where ISNULL(de,'')<>'Y' "
            If Filters = True Then
                Dim i As Integer = 0
                ' Item 0 is the entry-wide choice: checked means no group filter, and nothing
                ' checked also means no filter.
                If LstProductGroup.Items(0).Checked = True Then
                ElseIf LstProductGroup.CheckedItems.Count > 0 Then
                    Dim strPro As String = ""
                    For i = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items.Item(i).Checked = True Then
                            If Trim(strPro) <> "" Then strPro = strPro + ","
                            ' The code is the text after the first backtick, passed through Val.
                            ' For example, text "Rings `12" gives "12", so the list grows to "12"
                            ' and then "12,7".
                            strPro = strPro & Val(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    ' On this message the method leaves before querying, so the grid keeps its
                    ' previous contents.
                    If Trim(strPro) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    Str = Str & " and SubCode in(Select SubCode from SubProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(strPro) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                End If
                Dim strProduct As String = ""
                ' Unlike the other lists, this one tests for no checks before testing item 0, and
                ' either case leaves sub-products unfiltered.
                If LstSubProduct.CheckedItems.Count <= 0 Then
                ElseIf LstSubProduct.Items(0).Checked = True Then
                ElseIf LstSubProduct.CheckedItems.Count > 0 Then
                    strProduct = ""
                    For i = 1 To LstSubProduct.Items.Count - 1
                        If LstSubProduct.Items.Item(i).Checked = True Then
                            If Trim(strProduct) <> "" Then strProduct = strProduct + ","
                            strProduct = strProduct & Val(Trim(Mid(LstSubProduct.Items(i).Text, InStr(Trim(LstSubProduct.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(strProduct) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    Str = Str & " and SubCode in(" & Trim(strProduct) & ") "
                End If
                Dim strBranch As String = ""
                If LstBranch.Items(0).Checked = True Then
                ElseIf LstBranch.CheckedItems.Count <= 0 Then
                Else
                    strBranch = ""
                    For i = 1 To LstBranch.Items.Count - 1
                        If LstBranch.Items.Item(i).Checked = True Then
                            If Trim(strBranch) <> "" Then strBranch = strBranch + ","
                            strBranch = strBranch & Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1)))
                        End If
                    Next
                    If Trim(strBranch) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                    ' Rows with a null Branch compare as 0, so they match only if a selected code
                    ' evaluates to 0.
                    Str = Str & " and isnull(D.Branch,0) in(" & Trim(strBranch) & ") "
                End If
            End If
            ' Sort order puts rows of one branch together, then group and sub-product, with weight
            ' ranges rising within each.
            Str = Str & " order by BranchName,ProductGroup,SubProductName,FromWeight "

            cmd = New SqlDataAdapter(Str, con)
            ds = New DataSet
            ' The table is named with conset.Node_ID appended, and the same name is used to fetch
            ' it back below.
            cmd.Fill(ds, "SKROLV" & conset.Node_ID)
            ' Clearing DataSource first makes the grid rebuild its columns from the new table
            ' instead of keeping the old layout.
            .DataSource = Nothing
            .DataSource = ds.Tables("SKROLV" & conset.Node_ID)
            .Cols(0).Width = 40
            .Cols(1).Width = 200
            .Cols(2).Width = 250
            .Cols(3).Width = 100
            .Cols(4).Width = 100
            .Cols(5).Width = 100
            .Cols(6).Width = 100
            .Cols(7).Width = 100

            ' Columns 9 to 12 stay in the grid so their values can still be read, but they are
            ' hidden from the user.
            .Cols(9).Visible = False
            .Cols(10).Visible = False
            .Cols(11).Visible = False
            .Cols(12).Visible = False
            .Refresh()
            Dim J As Integer = 0
            ' The query returns 0 for SNo. This loop renumbers from row 1 and leaves row 0
            ' untouched, so three data rows (Rows.Count 4) get 1, 2, 3.
            For J = 1 To .Rows.Count - 1
                .Item(J, 0) = J
            Next
        End With
    End Sub
    ''' <summary>
    ''' Resets only the four piece and weight boxes. Range, amount and the pick lists keep their
    ''' values.
    ''' </summary>
    Private Sub cls()
        TxtMaxPcs.Text = ""
        TxtMinPcs.Text = ""
        TxtMaxWt.Text = ""
        TxtMinWt.Text = ""
    End Sub

    Private Sub TxtMinPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Both branches move to TxtMaxPcs, so a zero minimum takes the same path as any other
            ' value.
            If Val(TxtMinPcs.Text) = 0 Then
                TxtMaxPcs.Focus()
            Else
                TxtMaxPcs.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMinWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' With no minimum weight, the minimum amount is set to minimum pieces times the To
            ' weight. For example, pieces 5 and To weight 2.5 give "12.50", and focus then goes to
            ' that box.
            If Val(TxtMinWt.Text) = 0 Then
                TxtMinAmt.Text = Format(Val(Val(TxtMinPcs.Text) * (Val(TxtToWt.Text))), "0.00")
                TxtMinAmt.Focus()
            Else
                TxtMaxPcs.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMaxPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxPcs.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The range box is emptied before focus arrives, so each entry starts fresh.
            TxtRange.Text = ""
            TxtRange.Focus()
        End If
    End Sub

    Private Sub TxtFrWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves From weight to To weight, then To weight to minimum pieces, then to maximum
    ''' pieces and on to the range.
    ''' </summary>
    Private Sub TxtFrWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtToWt.Focus()
        End If
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMinPcs.Focus()
        End If

    End Sub

    Private Sub TxtToWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtToWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.TextChanged

    End Sub

    Private Sub TxtMaxWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMaxWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxWt.KeyDown
        ' Enter on maximum weight jumps to the smith box, outside the pieces chain.
        If e.KeyCode = Keys.Enter Then
            TxtSmith.Focus()
        End If
    End Sub

    Private Sub TxtMaxWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMaxWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.TextChanged

    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub
End Class
