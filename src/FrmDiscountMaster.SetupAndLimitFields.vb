' Maintains discount master entries through a keyboard-driven form. On load it fills the checked
' lookup lists. Add clears the entry boxes, reloads the grid of existing discount rows with the
' current list filters applied, and refreshes the branch and tag-type lists. Pressing Enter moves
' focus from box to box. Enter in the max-pieces box checks the range name against RangeMaster and
' then calls Save. The company code in compcode decides two things: which table feeds the
' stock-group list, and whether product-group codes are resolved through Product.ProductGroupCode
' or matched directly as ProCode.
Imports System.Data.SqlClient
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    Dim cmd1 As New SqlCommandBuilder
    Dim ada1 As New SqlDataAdapter
    Dim rsd As New DataTable

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Sets the form size and starts SkTimer. It also turns on KeyPreview so the form sees key
    ''' events before the focused control does. It then fills the lookup lists that the grid filters
    ''' and data entry rely on.
    ''' </summary>
    Private Sub FrmDiscountMaster_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer

        Me.Width = 1250
        Me.Height = 650
        Me.KeyPreview = True
        SkTimer.Enabled = True

        Dim ToolTip1 As New System.Windows.Forms.ToolTip()

        ' The combo offers four discount types and starts on the first one, "%", so a new entry
        ' always has a type selected.
        With CboDisc
            .Items.Clear()
            .Text = ""
            .Items.Add("%")
            .Items.Add("GM")
            .Items.Add("FIX")
            .Items.Add("PCS")

            .Text = CStr(.Items(0))
        End With

        ' The "ALL" argument is passed for branches, and FillDatas treats the item at index 0 of
        ' these lists as a select-all row. The designer and size lists are filled with "NO"
        ' instead.
        LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")

        ' For the company codes listed here, the stock-group list is built from StockGroup. For
        ' every other code it is built from PCounter, though both queries return Name and Code
        ' columns.
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Then
            LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        Else
            LstStockGroup = FillListView(LstStockGroup, 550, "select PCounter Name,PCounterCode Code from PCounter where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If

        LstDesigner = FillListView(LstDesigner, 550, "select OperName Name,Oper_code Code from Operator where isnull(de,'')<>'Y' and isnull(Retd,'')<>'Y' order by name", MainCon, "NO")
        LstSize = FillListView(LstSize, 550, "select SizeName Name,SizeCode Code from SizeMaster where isnull(active,'')<>'N' order by SizeName", MainCon, "NO")

    End Sub

    ''' <summary>
    ''' Clicking the LstAdd control runs exactly the same add path as the Add button.
    ''' </summary>
    Private Sub LstAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Click

        CmdAdd_Click(CmdAdd, e)


    End Sub

    ''' <summary>
    ''' Puts the form into entry mode 1 and hides MsfReport. It then clears the entry boxes and
    ''' reloads the grid with filters applied. The branch and tag-type lists are refilled after the
    ''' grid load, so FillDatas reads the branch checks as they were before Add was pressed.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdAdd.Click

        MsfReport.Visible = False

        EntMode = 1
        cls()
        Call FillDatas(True)

        LstBranch = FillListView(LstBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", MainCon, "ALL")
        LstTagType = FillCheckedListBox(LstTagType, "select Type Name,TagTypecode Code from TagType where isnull(active,'')<>'N' order by Type", MainCon, "ALL")

        LstStockGroup.Focus()

    End Sub

    ''' <summary>
    ''' Builds one SELECT over DiscMaster, binds the result to Msf, and numbers its rows. Display
    ''' names come from correlated "Top 1" subqueries keyed by SubCode, SizeCode, Branch and
    ''' CrDrCode, so a missing lookup row gives NULL rather than dropping the discount row. Rows
    ''' marked de='Y' are always left out. When Filters is True, each checked list narrows the
    ''' result unless its first item (the select-all row) is checked or nothing in it is checked. If
    ''' LstProductGroup has no items at all, the method returns without touching the grid.
    ''' </summary>
    Private Sub FillDatas(ByVal Filters As Boolean)
        With Msf
            If LstProductGroup.Items.Count < 1 Then

            Else
                Dim CnTemp As SqlConnection
                Dim DaTemp As SqlDataAdapter
                Dim DsTemp As DataSet

                CnTemp = New SqlConnection
                CnTemp.ConnectionString = MainStr
                Dim StrRroductGroupCodes As String
                Dim StrQry As String
                Dim z As Integer

                StrQry = ""
                StrQry = "Select 0 SNo,"

                ' The same company-code group that uses product groups here also filters through
                ' Product.ProductGroupCode further down. Both lists must stay in step, or the
                ' label column and the filter will disagree.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Then
                    StrQry = StrQry & "(Select Top 1 ProductGroup from ProductGroup where ProductGroupCode=(Select Top 1 ProductGroupCode from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode))) ProductGroup,"
                Else
                    StrQry = StrQry & "(Select Top 1 ProName from Product where ProCode=(Select Top 1 Procode from SubProduct where SubCode=D.SubCode)) ProductGroup,"
                End If

                StrQry = StrQry & "(Select Top 1 SubProName from SubProduct where SubCode=D.SubCode) SubProductName,(Select Top 1 SizeName from SizeMaster where SizeCode=D.SizeCode) SizeName,Ranges,Discount,DiscFlag Type,FromWeight,ToWeight,"
                ' A CrDrCode that is NULL or 0 gives a NULL staff name instead of a lookup. The
                ' raw key columns and an empty Sele column are appended after the display columns.
                StrQry = StrQry & "(select top 1 Branch from .dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,(Case when isnull(D.CrDrCode,0)=0 then Null else (Select Top 1 OperName from Operator where Oper_Code=D.CrDrCode) end) StaffName,Branch,Rno,RefNo,SubCode,SizeCode,CRDRCode,'' Sele "
                StrQry = StrQry & " from DiscMaster D where ISNULL(de,'')<>'Y' "

                If Filters Then
                    z = 0

                    ' The loop starts at index 1 to skip the select-all row. Each item's text
                    ' carries its code after a backtick. For example, "Ring`12": InStr finds the
                    ' backtick at 5, Mid takes the text from position 6, giving "12", and Val
                    ' turns that into 12. The codes are joined with commas into an IN list.
                    If Not LstProductGroup.Items(0).Checked AndAlso LstProductGroup.CheckedItems.Count > 0 Then
                        StrRroductGroupCodes = ""
                        For z = 1 To LstProductGroup.Items.Count - 1
                            If LstProductGroup.Items(z).Checked = True Then

                                If Trim(StrRroductGroupCodes) <> "" Then StrRroductGroupCodes = StrRroductGroupCodes & ","
                                StrRroductGroupCodes = StrRroductGroupCodes & Val(Trim(Mid(LstProductGroup.Items(z).Text, InStr(Trim(LstProductGroup.Items(z).Text), "`") + 1)))
                            End If
                        Next
                        If Trim(StrRroductGroupCodes) = "" Then MsgBox("Please Select Any Product") : Exit Sub

                        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Then
                            ' Here the checked codes are product-group codes. They are mapped to
                            ' products, then to active sub-products, and only those SubCodes are
                            ' kept.
                            StrQry = StrQry & " and SubCode in(Select SubCode from SubProduct where ProCode in(Select ProCode from Product where ProductGroupCode in(" & Trim(StrRroductGroupCodes) & ") and isnull(Active,'')<>'N') and isnull(active,'')<>'N') "
                        Else
                            ' For all other companies the checked codes are used directly as
                            ' ProCode values.
                            StrQry = StrQry & " and SubCode in(Select SubCode from SubProduct where ProCode in(" & Trim(StrRroductGroupCodes) & ") and isnull(active,'')<>'N') "
                        End If
                    End If

                    StrRroductGroupCodes = ""
                    ' Sub-product codes are compared straight against DiscMaster.SubCode. This
                    ' filter is ANDed with the product-group filter, so a row has to satisfy both.
                    If LstSubProduct.CheckedItems.Count > 0 AndAlso Not LstSubProduct.Items(0).Checked Then
                        StrRroductGroupCodes = ""
                        For z = 1 To LstSubProduct.Items.Count - 1
                            If LstSubProduct.Items(z).Checked = True Then

                                If Trim(StrRroductGroupCodes) <> "" Then StrRroductGroupCodes = StrRroductGroupCodes & ","
                                StrRroductGroupCodes = StrRroductGroupCodes & Val(Trim(Mid(LstSubProduct.Items(z).Text, InStr(Trim(LstSubProduct.Items(z).Text), "`") + 1)))
                            End If
                        Next
                        If Trim(StrRroductGroupCodes) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                        StrQry = StrQry & " and SubCode in(" & Trim(StrRroductGroupCodes) & ") "
                    End If

                    StrRroductGroupCodes = ""
                    If Not LstBranch.Items(0).Checked AndAlso LstBranch.CheckedItems.Count > 0 Then
                        StrRroductGroupCodes = ""
                        For z = 1 To LstBranch.Items.Count - 1
                            If LstBranch.Items(z).Checked = True Then

                                If Trim(StrRroductGroupCodes) <> "" Then StrRroductGroupCodes = StrRroductGroupCodes & ","
                                StrRroductGroupCodes = StrRroductGroupCodes & Val(Trim(Mid(LstBranch.Items(z).Text, InStr(Trim(LstBranch.Items(z).Text), "`") + 1)))
                            End If
                        Next
                        If Trim(StrRroductGroupCodes) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                        ' isnull maps a NULL branch to 0, so such rows match only if a checked
                        ' branch item has code 0.
                        StrQry = StrQry & " and isnull(D.Branch,0) in(" & Trim(StrRroductGroupCodes) & ") "
                    End If
                End If

                ' BranchName, ProductGroup and SubProductName are column aliases from the select
                ' list. Sorting on them groups the grid by branch and then product, with rows in
                ' ascending FromWeight order.
                StrQry = StrQry & " order by BranchName,ProductGroup,SubProductName,FromWeight "

                DaTemp = New SqlDataAdapter(StrQry, CnTemp)
                DsTemp = New DataSet

                ' The connection is opened just for the fill, and the Finally block closes it even
                ' if the query throws. The table name includes Node_ID.
                CnTemp.Open()
                Try
                    DaTemp.Fill(DsTemp, "SKROLV" & Node_ID)
                Finally
                    CnTemp.Close()
                End Try
                ' The grid is unbound first so that it rebuilds its columns from the new table.
                ' The column widths and hidden columns that follow are tied to each field's
                ' position in the select list. If the query is reordered, these indices must be
                ' changed to match.
                .DataSource = Nothing
                .DataSource = DsTemp.Tables("SKROLV" & Node_ID)
                .Cols(0).Width = 40
                .Cols(1).Width = 200
                .Cols(2).Width = 250
                .Cols(3).Width = 100
                .Cols(4).Width = 60
                .Cols(5).Width = 60
                .Cols(6).Width = 60
                .Cols(7).Width = 90
                .Cols(8).Width = 90
                .Cols(9).Width = 100
                .Cols(10).Width = 350
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False
                .Cols(14).Visible = False
                .Cols(15).Visible = False
                .Cols(16).Visible = False

                .Refresh()
                Dim iK As Integer = 0
                ' Row 0 is the header, so numbering starts at 1. The computed serial numbers
                ' replace the constant 0 that the query returns for SNo.
                For iK = 1 To .Rows.Count - 1
                    .Item(iK, 0) = iK
                Next
            End If
        End With

    End Sub
    ''' <summary>
    ''' Resets only the piece and weight limit boxes. All other entry boxes and list checks keep
    ''' their values.
    ''' </summary>
    Private Sub cls()
        TxtMaxPcs.Text = ""
        TxtMinPcs.Text = ""
        TxtMaxWt.Text = ""
        TxtMinWt.Text = ""
    End Sub


    ''' <summary>
    ''' Highlights the box and selects its whole text, so the next keystroke replaces the old value
    ''' instead of appending to it. The other Enter handlers that select text follow the same
    ''' pattern.
    ''' </summary>
    Private Sub TxtMinPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinPcs.Enter
        BackColorSk(sender, 1)

        TxtMinPcs.SelectionStart = 0
        TxtMinPcs.SelectionLength = Len(TxtMinPcs.Text)
    End Sub

    Private Sub TxtMinPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinPcs.KeyDown
        ' Both branches move focus to TxtMaxPcs, so Enter leads to the max-pieces box whatever
        ' value is typed.
        If e.KeyCode = Keys.Return Then

            If Val(TxtMinPcs.Text) = 0 Then
                TxtMaxPcs.Focus()
            Else
                TxtMaxPcs.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One handler highlights every control in this list when it gains focus.
    ''' </summary>
    Private Sub TxtMinWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMinWt.Enter, LstAdd.Enter, LstBranch.Enter, LstProductGroup.Enter, LstSubProduct.Enter, LstTagType.Enter, TxtMaxAmt.Enter, TxtMaxDPcs.Enter, TxtMaxDWt.Enter, TxtMinAmt.Enter, TxtMinDWt.Enter, TxtMinDpcs.Enter, TxtRange.Enter, TxtSmith.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMinWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMinWt.KeyDown
        If e.KeyCode = Keys.Return Then

            ' A zero or blank min weight defaults the min amount to min pieces times the
            ' to-weight, then moves to that box. For example, 5 pieces and a to-weight of 2.5 give
            ' "12.50". A non-zero weight skips ahead to TxtMaxPcs.
            If Val(TxtMinWt.Text) = 0 Then
                TxtMinAmt.Text = Format(Val(Val(TxtMinPcs.Text) * Val(TxtToWt.Text)), "0.00")
                TxtMinAmt.Focus()
            Else
                TxtMaxPcs.Focus()
            End If
        End If
    End Sub

    Private Sub TxtMaxPcs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.Enter
        BackColorSk(sender, 1)

        TxtMaxPcs.SelectionStart = 0
        TxtMaxPcs.SelectionLength = Len(TxtMaxPcs.Text)
    End Sub

    Private Sub TxtMaxPcs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxPcs.KeyDown
        ' Enter here commits the entry. Min pieces is first overwritten with the max value, so
        ' both limits hold the same number before Save runs.
        If e.KeyCode = Keys.Return Then
            TxtMinPcs.Text = TxtMaxPcs.Text

            If Trim(TxtRange.Text) = "" Then
                MsgBox("Invalid Range") : TxtRange.Focus() : Exit Sub
            End If

            Dim tRate As Double = 0

            ' Single quotes in the range name are doubled before the name is embedded in the SQL
            ' text. The name must match an active RangeMaster row, or the user is sent back to
            ' TxtRange and nothing is saved.
            Dim rsp As SqlDataReader = SKDATA("Select * from RangeMaster where isnull(RangeName,'')='" & Replace(Trim(TxtRange.Text), "'", "''") & "' and isnull(Active,'')='Y'", MainCon)

            If rsp.Read Then
                ' A missing RangeCode is concatenated with "" and becomes 0 through Val instead of
                ' raising an error.
                tRate = Val(rsp.Item("RangeCode") & "")
            Else
                MsgBox("Range Master Invalid") : TxtRange.Focus() : Exit Sub
            End If
            Call Save()
        End If

    End Sub

    Private Sub TxtFrWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Enter
        BackColorSk(sender, 1)
        TxtFrWt.SelectionStart = 0
        TxtFrWt.SelectionLength = Len(TxtFrWt.Text)
    End Sub

    ''' <summary>
    ''' Enter moves focus from the from-weight box to the to-weight box, and from there on to the
    ''' discount-type combo.
    ''' </summary>
    Private Sub TxtFrWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrWt.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtToWt.Focus()
        End If
    End Sub

    Private Sub TxtToWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Enter
        BackColorSk(sender, 1)

        TxtToWt.SelectionStart = 0
        TxtToWt.SelectionLength = Len(TxtToWt.Text)

    End Sub

    Private Sub TxtToWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToWt.KeyDown
        If e.KeyCode = Keys.Return Then
            CboDisc.Focus()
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

    ''' <summary>
    ''' From the max-weight box, Enter jumps straight to TxtSmith.
    ''' </summary>
    Private Sub TxtMaxWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMaxWt.KeyDown
        If e.KeyCode = Keys.Return Then
            TxtSmith.Focus()
        End If
    End Sub

    ''' <summary>
    ''' One handler restores the normal background colour for every control in this list when it
    ''' loses focus. It pairs with the highlight handlers above.
    ''' </summary>
    Private Sub TxtMaxWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.Leave, LstAdd.Leave, LstBranch.Leave, LstProductGroup.Leave, LstSubProduct.Leave, LstTagType.Leave, TxtFrWt.Leave, TxtMaxAmt.Leave, TxtMaxDPcs.Leave, TxtMaxDWt.Leave, TxtMaxPcs.Leave, TxtMinAmt.Leave, TxtMinDWt.Leave, TxtMinDpcs.Leave, TxtMinPcs.Leave, TxtMinWt.Leave, TxtRange.Leave, TxtSmith.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub TxtMaxWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMaxWt.TextChanged


    End Sub


    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
    End Sub

End Class
