' Narrows the product-name picker by turning the metal, stock group and product group selections
' into a chain of SQL filters, and lets F1 reload the product group list itself from the metal and
' stock group choices. In each list view, item 0 is an ALL entry: when it is checked that level
' adds no condition. Otherwise the codes of the checked rows are quoted, joined and appended as an
' IN clause. The accumulated clause text goes to FillListView with MainCon and "ALL", and the
' returned list view replaces the target. Ctrl+A and Ctrl+R check or clear every product group
' row, and leaving the list collapses it.
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        ' Enter builds the product filter level by level (metal, stock group, product group); each
        ' clause starts with "and", so the levels combine as AND conditions.
        If e.KeyCode = Keys.Enter Then
            Dim MetalCode As String = ""
            Dim ProductGroupCode As String = ""
            With LstMetal
                ' An empty list gets a column and an ALL row so that Items(0) below exists; if
                ' nothing is checked, ALL is checked, which means this level adds no filter.
                If .Items.Count <= 0 Then .Columns.Add("", 125, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' A checked ALL wins even when other rows are also checked, and the whole level is
            ' skipped.
            If LstMetal.Items(0).Checked = True Then
            Else
                ' The loop starts at 1 to pass over the ALL row.
                For I As Integer = 1 To Me.LstMetal.Items.Count - 1
                    If Me.LstMetal.Items(I).Checked = True Then
                        If Trim(ProductGroupCode) <> "" Then ProductGroupCode = ProductGroupCode & ","
                        ' The code is the trimmed text after the first backtick, with single
                        ' quotes doubled for the SQL literal; e.g. "GOLD`G01" gives InStr 5, Mid
                        ' from 6, so 'G01', and a second checked row makes 'G01','S02'. Text
                        ' without a backtick gives InStr 0, so the whole text is used.
                        ProductGroupCode = ProductGroupCode & "'" & Replace(Trim(Mid(Me.LstMetal.Items(I).Text, InStr(Trim(Me.LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ProductGroupCode) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ' Metal codes reach products through Metal, StockType, StockGroup and then
                ' ProductGroup; only ProductGroup is qualified with MAINDB, and product and stock
                ' groups marked Active = 'N' are left out.
                ProductGroupCode = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ProductGroupCode) & "))))) "
            End If
            ' Despite its name, MetalCode collects the whole WHERE suffix; ProductGroupCode is
            ' then cleared for reuse as the next level's scratch list.
            MetalCode = MetalCode & ProductGroupCode
            ProductGroupCode = ""

            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To Me.LstStockGroup.Items.Count - 1
                    If Me.LstStockGroup.Items(I).Checked = True Then
                        If Trim(ProductGroupCode) <> "" Then ProductGroupCode = ProductGroupCode & ","
                        ProductGroupCode = ProductGroupCode & "'" & Replace(Trim(Mid(Me.LstStockGroup.Items(I).Text, InStr(Trim(Me.LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ProductGroupCode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                ' The stock group level selects product groups by StockGroupCode alone, with no
                ' Active check.
                ProductGroupCode = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(ProductGroupCode) & ")) "
            End If
            MetalCode = MetalCode & ProductGroupCode
            ProductGroupCode = ""

            If LstProductGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To Me.LstProductGroup.Items.Count - 1
                    If Me.LstProductGroup.Items(I).Checked = True Then
                        If Trim(ProductGroupCode) <> "" Then ProductGroupCode = ProductGroupCode & ","
                        ProductGroupCode = ProductGroupCode & "'" & Replace(Trim(Mid(Me.LstProductGroup.Items(I).Text, InStr(Trim(Me.LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ProductGroupCode) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                ProductGroupCode = " and ProductGroupCode in(" & Trim(ProductGroupCode) & ") "
            End If
            MetalCode = MetalCode & ProductGroupCode
            ProductGroupCode = ""
            ' Only products whose Active is not 'N' are listed; the accumulated clauses follow
            ' this base condition, and the rows are ordered by name.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & _
                               MetalCode & " order by Name", MainCon, "ALL")
            LstProName.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            ' Ctrl+A checks every row including ALL, so the next Enter treats this level as
            ' unfiltered.
            With LstProductGroup
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            ' Ctrl+R clears every row; the next Enter then re-checks ALL because no item is
            ' checked.
            With LstProductGroup
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the metal and stock group steps, but the clauses filter ProductGroup rows
            ' directly by StockGroupCode instead of products.
            Dim MetalCode As String = ""
            Dim ProductGroupCode As String = ""
            With LstMetal
                If .Items.Count <= 0 Then .Columns.Add("", 125, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then .Columns.Add("", 220, HorizontalAlignment.Left) : .Items.Add("ALL")
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To Me.LstMetal.Items.Count - 1
                    If Me.LstMetal.Items(I).Checked = True Then
                        If Trim(ProductGroupCode) <> "" Then ProductGroupCode = ProductGroupCode & ","
                        ProductGroupCode = ProductGroupCode & "'" & Replace(Trim(Mid(Me.LstMetal.Items(I).Text, InStr(Trim(Me.LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ProductGroupCode) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ProductGroupCode = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ProductGroupCode) & ")))) "

            End If
            MetalCode = MetalCode & ProductGroupCode
            ProductGroupCode = ""

            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To Me.LstStockGroup.Items.Count - 1
                    If Me.LstStockGroup.Items(I).Checked = True Then
                        If Trim(ProductGroupCode) <> "" Then ProductGroupCode = ProductGroupCode & ","
                        ProductGroupCode = ProductGroupCode & "'" & Replace(Trim(Mid(Me.LstStockGroup.Items(I).Text, InStr(Trim(Me.LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ProductGroupCode) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                ProductGroupCode = " and StockGroupCode in(" & Trim(ProductGroupCode) & ") "

            End If
            MetalCode = MetalCode & ProductGroupCode
            ProductGroupCode = ""
            ' The result is assigned back to LstProductGroup, listing only product groups whose
            ' Active is not 'N' and that match the metal and stock group clauses.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & _
                                MetalCode & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
        ' When focus leaves, the list shrinks to a 23-pixel height, and the column is reset to the
        ' 220 width used when filling.
        LstProductGroup.Height = 23 : LstProductGroup.Columns(0).Width = 220
    End Sub
End Class
