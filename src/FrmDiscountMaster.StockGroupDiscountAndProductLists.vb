' Drives a cascade of checked list views for the discount form: checked stock groups narrow the
' product-group list, and checked groups or products narrow the sub-product list. Each level's
' selection becomes a comma-separated list of numeric codes, which is spliced into the next
' level's SQL as an IN clause. Item 0 of every list is treated as the whole-list choice: when it
' is checked, that level adds no filter. A fixed set of compcode values switches the queries
' between the StockGroup/ProductGroup tables and the PCounter/Product tables. Enter moves to the
' next list, F1 reloads the current one, and BackColorSk marks which control has focus.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging

Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Enter, builds the checked stock-group codes and fills LstProductGroup from them. On F1,
    ''' reloads LstStockGroup itself.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        Dim StrStkGrp As String
        If e.KeyCode = Keys.Enter Then
            E1 = e
            StrStkGrp = ""
            Dim requiredIndex As Integer

            ' When item 0 is checked, StrStkGrp stays empty, so no filter clause is appended and
            ' every active row is loaded.
            If LstStockGroup.Items.Item(0).Checked Then

            Else
                ' Starts at 1 so that item 0 is never read as a code.
                For requiredIndex = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrStkGrp) <> "" Then StrStkGrp = StrStkGrp + ","
                        ' The code is the text after the first backtick. For example, "Shirts`12"
                        ' gives InStr 7 and Mid from 8, so the code is "12". Val turns it into a
                        ' number, so only digits reach the SQL. With no backtick, InStr is 0 and
                        ' Mid reads the whole text, so Val yields its leading number or 0.
                        StrStkGrp = StrStkGrp & Val(Trim(Mid(LstStockGroup.Items.Item(requiredIndex).Text, InStr(Trim(LstStockGroup.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                ' Item 0 is unchecked and nothing else is checked, so there is nothing to filter
                ' on and the next list is not loaded.
                If Trim(StrStkGrp) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            ' For these company codes the hierarchy is StockGroup, then ProductGroup. For every
            ' other company, the first list holds PCounter rows and the second list holds Product
            ' rows.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                ' Wraps the code list in an IN clause; for example, "12,15" becomes " and
                ' isnull(StockGroupCode,0) in (12,15) ".
                If Trim(StrStkGrp) <> "" Then StrStkGrp = " and isnull(StockGroupCode,0) in (" + StrStkGrp + ") "
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' " + StrStkGrp + " order by Name", MainCon, "ALL")
            Else
                If Trim(StrStkGrp) <> "" Then StrStkGrp = " and isnull(PCounter,0) in (" + StrStkGrp + ") "
                ' Here the "product group" list is actually filled with products whose PCounter is
                ' one of the checked codes. Later steps rely on this and treat its codes as
                ' ProCode values.
                LstProductGroup = FillListView(LstProductGroup, 550, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & StrStkGrp & " order by Name", MainCon, "ALL")
            End If
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the stock-group list from whichever table matches the company.
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
            Else
                LstStockGroup = FillListView(LstStockGroup, 550, "select Counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        ' Reset to white when focus leaves. This pairs with the highlight applied on Enter.
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboDisc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDisc.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboDisc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboDisc.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' A blank discount option blocks moving on to TxtMaxPcs.
            If Trim(CboDisc.Text) = "" Then
                MsgBox("Invalid Discount Option Select")
                Exit Sub
            End If
            TxtMaxPcs.Focus()
        End If
    End Sub

    Private Sub CboDisc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDisc.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' On Enter, re-reads the stock-group and product-group selections and fills LstSubProduct. On
    ''' F1, re-reads them and reloads LstProduct.
    ''' </summary>
    Private Sub LstProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProduct.KeyDown
        Dim StrProGrp As String = ""
        Dim StrStkGroup As String = ""
        Dim requiredIndex As Integer = 0
        If e.KeyCode = Keys.Enter Then
            StrStkGroup = ""
            StrProGrp = ""

            ' Same stock-group rule as the first list: item 0 means no filter; otherwise at least
            ' one code is required.
            If LstStockGroup.Items.Item(0).Checked Then

            Else
                For requiredIndex = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrStkGroup) <> "" Then StrStkGroup = StrStkGroup + ","
                        StrStkGroup = StrStkGroup & Val(Trim(Mid(LstStockGroup.Items.Item(requiredIndex).Text, InStr(Trim(LstStockGroup.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrStkGroup) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If

            ' Same rule for the product-group list. Its codes are ProductGroupCode or ProCode,
            ' depending on the company branch.
            If LstProductGroup.Items.Item(0).Checked Then

            Else
                For requiredIndex = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrProGrp) <> "" Then StrProGrp = StrProGrp + ","
                        StrProGrp = StrProGrp & Val(Trim(Mid(LstProductGroup.Items.Item(requiredIndex).Text, InStr(Trim(LstProductGroup.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrProGrp) = "" Then
                    MsgBox("Please Select Any Product Group")
                    Exit Sub
                End If
            End If

            ' With item 0 of LstProduct checked, sub-products are narrowed by the upper lists
            ' rather than by specific products.
            If LstProduct.Items.Item(0).Checked Then
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                    ' A product-group selection takes precedence. The stock-group filter is built
                    ' only when the product-group level was left at item 0.
                    If Trim(StrProGrp) <> "" Then
                        StrProGrp = " and ProCode in(Select Procode From Product where ProductGroupCode in (" & StrProGrp & ") and isnull(active,'')<>'N') "
                    Else
                        If Trim(StrStkGroup) <> "" Then
                            ' Two nested subqueries lead from stock group to product group to
                            ' product. Only active products and active groups count.
                            StrStkGroup = " and ProCode in(Select Procode From Product where ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & StrStkGroup & ")) and isnull(active,'')<>'N') "
                        End If
                    End If
                Else
                    If Trim(StrProGrp) <> "" Then
                        ' For other companies the second list's codes are already ProCode values,
                        ' so they are used directly.
                        StrProGrp = " and ProCode in(" & StrProGrp & ") "
                    Else
                        If Trim(StrStkGroup) <> "" Then
                            StrStkGroup = " and ProCode in(Select Procode From Product where isnull(active,'')<>'N'  and isnull(PCounter,0) in (" & StrStkGroup & ")) "
                        End If
                    End If
                End If
                ' Only StrStkGroup is appended to the query, so the product-group clause is copied
                ' into it when present. This also discards the raw code list StrStkGroup may still
                ' hold. When both are empty, every active sub-product is loaded.
                If Trim(StrProGrp) <> "" Then StrStkGroup = StrProGrp
                LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from subProduct where isnull(active,'')<>'N' " & StrStkGroup & " order by SubProName", MainCon, "ALL")
            Else
                Dim StrSubProduct As String = ""
                ' Item 0 is unchecked, so only the individually checked products are used.
                For requiredIndex = 1 To LstProduct.Items.Count - 1
                    If LstProduct.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrSubProduct) <> "" Then StrSubProduct = StrSubProduct + ","
                        StrSubProduct = StrSubProduct & Val(Trim(Mid(LstProduct.Items.Item(requiredIndex).Text, InStr(Trim(LstProduct.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrSubProduct) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' Sub-products are limited to the checked product codes.
                LstSubProduct = FillListView(LstSubProduct, 550, "select SubProName Name,SubCode Code from SubProduct where ProCode in(" + Trim(StrSubProduct) + ") and isnull(active,'')<>'N' order by SubProName", MainCon, "ALL")

            End If
            LstSubProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The F1 path repeats the stock-group parsing, because LstProduct can be reloaded
            ' without passing through LstStockGroup again.
            StrStkGroup = ""

            If LstStockGroup.Items.Item(0).Checked Then

            Else
                For requiredIndex = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrStkGroup) <> "" Then StrStkGroup = StrStkGroup + ","
                        StrStkGroup = StrStkGroup & Val(Trim(Mid(LstStockGroup.Items.Item(requiredIndex).Text, InStr(Trim(LstStockGroup.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrStkGroup) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If

            ' With the product-group level set to item 0, products are filtered only by stock
            ' group, or by nothing if that level is also item 0.
            If LstProductGroup.Items.Item(0).Checked Then
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                    ' Products have no direct stock-group column in this branch, so the filter
                    ' goes through ProductGroup. For example, stock groups "3,4" select products
                    ' whose ProductGroupCode belongs to an active group in stock group 3 or 4.
                    If Trim(StrStkGroup) <> "" Then StrStkGroup = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" + StrStkGroup + ")) "
                Else
                    ' In the PCounter branch the stock-group codes are counter codes, which
                    ' Product holds in its PCounter column.
                    If Trim(StrStkGroup) <> "" Then StrStkGroup = " and isnull(PCounter,0) in (" + StrStkGroup + ") "
                End If
                LstProduct = FillListView(LstProduct, 550, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & StrStkGroup & " order by Name", MainCon, "ALL")
            Else
                Dim StrProGrp1 As String = ""
                For requiredIndex = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items.Item(requiredIndex).Checked = True Then
                        If Trim(StrProGrp1) <> "" Then StrProGrp1 = StrProGrp1 + ","
                        StrProGrp1 = StrProGrp1 & Val(Trim(Mid(LstProductGroup.Items.Item(requiredIndex).Text, InStr(Trim(LstProductGroup.Items.Item(requiredIndex).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrProGrp1) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' The checked codes are ProductGroupCode values for the listed companies. For
                ' other companies they are ProCode values, so the list is reloaded with only those
                ' products.
                If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" Or UCase(Trim(compcode)) = "SRR86" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRA7" Then
                    LstProduct = FillListView(LstProduct, 550, "select ProName Name,ProCode Code from Product where ProductGroupCode in(" + Trim(StrProGrp1) + ") and isnull(Active,'')<>'N' order by Name", MainCon, "ALL")
                Else
                    LstProduct = FillListView(LstProduct, 550, "select ProName Name,ProCode Code from Product where ProCode in(" + Trim(StrProGrp1) + ") and isnull(active,'')<>'N' order by Name", MainCon, "ALL")
                End If
            End If
        End If
    End Sub

    Private Sub LstProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' Str is typed Object, so BackColor and ForeColor are resolved late at run time. A control
    ''' without those properties fails when the property is set.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        ' Pattern 1 is the focused look. Any other value only resets the background and leaves the
        ' text colour as it was.
        If Pattern = 1 Then
            Str.backcolor = Color.FromArgb(255, 224, 192)
            Str.forecolor = Color.Black
        Else
            Str.backcolor = Color.White
        End If
    End Sub
End Class
