' Lets a user narrow product choices by metal, stock group and product group from the product
' group check list. Enter turns the checked codes of the three lists into chained SQL IN filters
' and fills the product name list with matching active products. F1 refills the product group list
' itself, using only the metal and stock group choices. Both paths treat item 0 of each list as
' ALL: they add it to an empty list and check it when nothing is checked, so no selection means no
' filter. Ctrl+A and Ctrl+R check or clear every product group, and leaving the list resets its
' size.
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        Dim I As Integer
        If e.KeyCode = Keys.Enter Then
            Dim SearchStr As String
            Dim SubSearchstr As String
            SearchStr = ""
            SubSearchstr = ""
            ' An empty list gets a single ALL item so Items(0) below always exists; with nothing
            ' checked, ALL is checked, which makes this list add no filter.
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
            ' A checked ALL wins over any other checked metals: the jump leaves SubSearchstr
            ' empty, so nothing is appended for metals.
            If LstMetal.Items(0).Checked = True Then GoTo METALSKIP
            For I = 1 To LstMetal.Items.Count - 1
                If LstMetal.Items(I).Checked = True Then
                    If Trim(SubSearchstr) <> "" Then SubSearchstr = SubSearchstr & ","
                    ' Each code is the text after the first backtick, quoted, with single quotes
                    ' doubled so it stays one SQL literal; e.g. "GOLD `G1" gives InStr 6, Mid from
                    ' 7, so 'G1'. Text without a backtick is taken whole, since InStr then returns
                    ' 0.
                    SubSearchstr = SubSearchstr & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            ' Reached only when ALL is unchecked; if no other metal is checked either, the user is
            ' told and no list is refilled.
            If Trim(SubSearchstr) = "" Then
                MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Products are matched only through their product group, so the metal choice is
            ' followed through ProductGroup, StockGroup, StockType and Metal, keeping product
            ' groups and stock groups whose Active flag is not N.
            SubSearchstr = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) " & _
                        "where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode " & _
                        "from StockGroup with (nolock) where isnull(Active,'')<>'N' " & _
                        "and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) " & _
                        "where Metal_Code in(select Metal_Code from Metal with (nolock) " & _
                        "where MetalCode in(" & Trim(SubSearchstr) & "))))) "
METALSKIP:
            ' Every filter piece starts with " and ", so the pieces chain onto the WHERE clause in
            ' any combination, and an empty piece adds nothing.
            SearchStr = SearchStr & SubSearchstr
            SubSearchstr = ""
            If LstStockGroup.Items(0).Checked = True Then GoTo STOCKGROUPSKIP
            For I = 1 To LstStockGroup.Items.Count - 1
                If LstStockGroup.Items(I).Checked = True Then
                    If Trim(SubSearchstr) <> "" Then SubSearchstr = SubSearchstr & ","
                    SubSearchstr = SubSearchstr & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            If Trim(SubSearchstr) = "" Then
                MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Chosen stock groups are matched through the product groups that belong to them.
            SubSearchstr = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(SubSearchstr) & ")) "
STOCKGROUPSKIP:
            SearchStr = SearchStr & SubSearchstr
            SubSearchstr = ""
            If LstProductGroup.Items(0).Checked = True Then GoTo PRODUCTGROUPSKIP
            For I = 1 To LstProductGroup.Items.Count - 1
                If LstProductGroup.Items(I).Checked = True Then
                    If Trim(SubSearchstr) <> "" Then SubSearchstr = SubSearchstr & ","
                    SubSearchstr = SubSearchstr & "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            If Trim(SubSearchstr) = "" Then
                MsgBox("Please Select Any Product Group", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Chosen product group codes are matched directly against the product's
            ' ProductGroupCode.
            SubSearchstr = " and ProductGroupCode in(" & Trim(SubSearchstr) & ") "
PRODUCTGROUPSKIP:
            SearchStr = SearchStr & SubSearchstr
            SubSearchstr = ""
            ' The assembled filters follow the active-product condition; the list FillListView
            ' returns replaces LstProName, and focus moves there for the next choice.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' " & SearchStr & " order by Name", MainCon, "ALL")
            LstProName.Focus()
        ElseIf (e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control) Then
            With LstProductGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf (e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control) Then
            With LstProductGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim SearchStr As String
            Dim SubSearchstr As String
            SearchStr = ""
            SubSearchstr = ""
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
            If LstMetal.Items(0).Checked = True Then GoTo METALSKIP2
            For I = 1 To LstMetal.Items.Count - 1
                If LstMetal.Items(I).Checked = True Then
                    If Trim(SubSearchstr) <> "" Then SubSearchstr = SubSearchstr & ","
                    SubSearchstr = SubSearchstr & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            If Trim(SubSearchstr) = "" Then
                MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' This query runs over ProductGroup, which holds StockGroupCode itself, so the metal
            ' filter needs one level fewer than on the Enter path.
            SubSearchstr = " and StockGroupCode in(Select StockGroupCode " & _
                        "from StockGroup with (nolock) where isnull(Active,'')<>'N' " & _
                        "and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) " & _
                        "where Metal_Code in(select Metal_Code from Metal with (nolock) " & _
                        "where MetalCode in(" & Trim(SubSearchstr) & ")))) "
METALSKIP2:
            SearchStr = SearchStr & SubSearchstr
            SubSearchstr = ""
            If LstStockGroup.Items(0).Checked = True Then GoTo STOCKGROUPSKIP2
            For I = 1 To LstStockGroup.Items.Count - 1
                If LstStockGroup.Items(I).Checked = True Then
                    If Trim(SubSearchstr) <> "" Then SubSearchstr = SubSearchstr & ","
                    SubSearchstr = SubSearchstr & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                End If
            Next
            If Trim(SubSearchstr) = "" Then
                MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' Chosen stock groups are matched directly against each product group's
            ' StockGroupCode.
            SubSearchstr = " and StockGroupCode in(" & Trim(SubSearchstr) & ") "
STOCKGROUPSKIP2:
            SearchStr = SearchStr & SubSearchstr
            SubSearchstr = ""
            ' Only the product group list is refilled here; the product name list keeps its
            ' contents until Enter is pressed.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & SearchStr & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave

        BackColorSk(sender, 0)
        ' Resets the list to a fixed 23-pixel height and a 220-wide column, the same width passed
        ' to FillListView for this list.
        LstProductGroup.Height = 23
        LstProductGroup.Columns(0).Width = 220
    End Sub

End Class
