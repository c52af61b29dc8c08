' Keyboard and focus handlers for a set of checked list views that act as cascading filters:
' metals narrow stock groups, metals and stock groups narrow product groups, and the product,
' product group, stock group and metal choices narrow the sub-product list. Each list keeps an
' "ALL" row at index 0 with real rows after it, and each real row's text carries a code after a
' backtick. The handlers turn the checked rows into a SQL IN clause, pass the query to
' FillListView, and assign the returned list back to the control. Enter in the metal and stock
' group lists rebuilds the next list down and moves focus on, F1 reloads a list from the choices
' above it, and Ctrl+A or Ctrl+R checks or clears every row. Enter and Leave grow a list while it
' has focus and shrink it to a single strip afterwards, and the queries draw on the shared
' MainCon, MAINDB, StrStr and ProductfilterP.
Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves on to the tag type box, Ctrl+A and Ctrl+R check or clear every row including
    ''' ALL, and F1 rebuilds this list from the four upstream lists; Modifiers must equal Control
    ''' exactly, so Ctrl+Shift+A matches no branch.
    ''' </summary>
    Private Sub LstSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstSubProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstSubProName
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim FilterString As String
            Dim ItemString As String
            FilterString = ""
            ItemString = ""
            ' Each upstream list gets a lone ALL row if it is empty, and its ALL row is checked if
            ' nothing is checked, so Items(0) exists for the tests below and an untouched list
            ' means no filter.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstProName
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' Only the most specific list that is not on ALL sets the filter, checked in the order
            ' products, product groups, stock groups, metals; for example, with ALL checked in
            ' products and product groups but not in stock groups, only the stock group codes are
            ' used and the metal list is ignored.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' With every list on ALL, ItemString stays empty and the sub-products are
                        ' loaded with no group filter.
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' Index 0 is the ALL row, so the loop starts at 1.
                            For i As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(i).Checked = True Then
                                    If Trim(ItemString) <> "" Then ItemString += ","
                                    ' The code is the text after the first backtick, trimmed, with
                                    ' each single quote doubled and the result wrapped in quotes;
                                    ' for the row text "Gold`G1" InStr gives 5, Mid starts at 6,
                                    ' and the entry becomes 'G1', while text with no backtick
                                    ' makes InStr return 0 so the whole text is used.
                                    ItemString += "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' If ALL is unchecked and no other row is checked, the user is told
                            ' and the sub-product list is left as it was.
                            If Trim(ItemString) = "" Then
                                MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                                Exit Sub
                            End If
                            ' Metal codes reach sub-products through nested lookups from metal to
                            ' stock type, stock type to stock group, stock group to product group,
                            ' and product group to the product's ProductGroupCode, skipping
                            ' product groups and stock groups marked N.
                            ItemString = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ItemString) & "))))) "
                        End If
                    Else
                        For i As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(i).Checked = True Then
                                If Trim(ItemString) <> "" Then ItemString += ","
                                ItemString += "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(ItemString) = "" Then
                            MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                            Exit Sub
                        End If
                        ' Stock group codes map to the product's group through a single sub-select
                        ' on ProductGroup.
                        ItemString = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(ItemString) & ")) "
                    End If
                Else
                    For i As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(ItemString) <> "" Then ItemString += ","
                            ItemString += "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(ItemString) = "" Then
                        MsgBox("Please Select Any Product Group", MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                    ' Product group codes are compared directly with the product's
                    ' ProductGroupCode.
                    ItemString = " and isnull(P.ProductGroupCode,0) in(" & Trim(ItemString) & ") "
                End If
            Else
                For i As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(i).Checked = True Then
                        If Trim(ItemString) <> "" Then ItemString += ","
                        ' Product codes pass through Val and are not quoted, so they are compared
                        ' as numbers; text that does not start with a number becomes 0.
                        ItemString &= Val(Trim(Mid(LstProName.Items(i).Text, InStr(Trim(LstProName.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(ItemString) = "" Then
                    MsgBox("Please Select Any Product", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' A product choice filters on the product code itself, so every group list above
                ' it is ignored.
                ItemString = " and isnull(P.Procode,0) in(" & Trim(ItemString) & ") "
            End If
            FilterString += ItemString
            ItemString = ""
            ' Only sub-products whose own row and parent product are not marked N are listed; a
            ' null Active counts as active through isnull.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' ProductfilterP is appended after the local filter, and the list returned by
            ' FillListView replaces LstSubProName.
            StrStr = StrStr + FilterString + ProductfilterP
            StrStr += " order by SubProName"
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Leaving collapses the list to a 23-pixel strip and sets its column back to 220.
    ''' </summary>
    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        BackColorSk(sender, 0)
        LstProName.Height = 23
        LstProName.Columns(0).Width = 220
    End Sub
    ''' <summary>
    ''' Same collapse as the product list: 23 pixels high with a 220-wide column.
    ''' </summary>
    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        BackColorSk(sender, 0)
        LstSubProName.Height = 23
        LstSubProName.Columns(0).Width = 220
    End Sub
    ''' <summary>
    ''' While focused, the metal list grows to 216 pixels with a 550-wide column so long names show
    ''' in full.
    ''' </summary>
    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        BackColorSk(sender, 1)
        LstMetal.Height = 216
        LstMetal.Width = 258
        LstMetal.Columns(0).Width = 550
    End Sub
    ''' <summary>
    ''' Enter applies the checked metals to the stock group list and moves focus to the from-date
    ''' picker; F1 reloads all active metals with no filter.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim FilterString As String
            Dim ItemString As String
            FilterString = ""
            ItemString = ""
            ' An empty list gets a lone ALL row and a list with nothing checked gets ALL checked,
            ' so Items(0) can be tested next.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' ALL checked, even alongside other rows, leaves the filter empty, so every active
            ' stock group is loaded.
            If LstMetal.Items(0).Checked = True Then
            Else
                For i As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(ItemString) <> "" Then ItemString += ","
                        ItemString += "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ItemString) = "" Then
                    MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' Metal codes reach stock groups through the stock type: MetalCode to Metal_Code,
                ' Metal_Code to StockTypeCode, and that code on the stock group row.
                ItemString = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ItemString) & "))) "
            End If
            FilterString = ItemString
            ' Order by Name sorts on the StockGroup column alias.
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & FilterString & " order by Name", MainCon, "ALL")
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstMetal
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' The 550 width matches the expanded column set on entry.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub
    ''' <summary>
    ''' Leaving shrinks the list back to a 23-pixel strip and a 125-wide column, while the width
    ''' stays at 258 as on entry.
    ''' </summary>
    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        BackColorSk(sender, 0)
        LstMetal.Height = 23
        LstMetal.Width = 258
        LstMetal.Columns(0).Width = 125
    End Sub
    ''' <summary>
    ''' While focused, the stock group list grows to 216 pixels with a 550-wide column.
    ''' </summary>
    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
        LstStockGroup.Height = 216
        LstStockGroup.Columns(0).Width = 550
    End Sub
    ''' <summary>
    ''' Enter builds the product group list from the metal and stock group choices and moves focus
    ''' there; F1 only reloads the stock groups from the metal choice.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim FilterString As String
            Dim ItemString As String
            FilterString = ""
            ItemString = ""
            ' Both lists get the same guard, so Items(0) exists in each before the ALL tests
            ' below.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' A metal choice restricts product groups through their stock group's stock type, so
            ' it applies even when the stock groups are on ALL.
            If LstMetal.Items(0).Checked = True Then
            Else
                For i As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(ItemString) <> "" Then ItemString += ","
                        ItemString += "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ItemString) = "" Then
                    MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ItemString = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ItemString) & ")))) "
            End If
            ' The metal and stock group clauses are joined with AND, so a product group must
            ' satisfy both.
            FilterString += ItemString
            ItemString = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For i As Integer = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(i).Checked = True Then
                        If Trim(ItemString) <> "" Then ItemString += ","
                        ItemString += "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ItemString) = "" Then
                    MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' Stock group codes are compared directly with the product group's own
                ' StockGroupCode.
                ItemString = " and StockGroupCode in(" & Trim(ItemString) & ") "
            End If
            FilterString += ItemString
            ItemString = ""
            ' The returned list replaces LstProductGroup before focus moves to it, so the user
            ' lands on the freshly filtered rows.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & FilterString & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstStockGroup
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstStockGroup
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Rebuilds this list from the metal choice with the same query as Enter in the metal
            ' list, but leaves focus where it is.
            Dim FilterString As String
            Dim ItemString As String
            FilterString = ""
            ItemString = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' ALL among the metals leaves the filter empty, so every active stock group is loaded.
            If LstMetal.Items(0).Checked = True Then
            Else
                For i As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(ItemString) <> "" Then ItemString += ","
                        ItemString += "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(ItemString) = "" Then
                    MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ItemString = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(ItemString) & "))) "
            End If
            FilterString = ItemString
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & FilterString & " order by Name", MainCon, "ALL")
        End If
    End Sub
    ''' <summary>
    ''' Leaving collapses the list to 23 pixels and a 220-wide column.
    ''' </summary>
    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)
        LstStockGroup.Height = 23
        LstStockGroup.Columns(0).Width = 220
    End Sub
    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' While focused, the product group list grows to 216 pixels with a 550-wide column.
    ''' </summary>
    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
        LstProductGroup.Height = 216
        LstProductGroup.Columns(0).Width = 550
    End Sub
End Class
