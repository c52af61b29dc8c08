' Drives a chain of checked-list filters (metal, stock group, product group, product, sub-product)
' on the report form. Pressing Enter or F1 in one list turns the checked items of that list and
' the lists above it into SQL "in(...)" clauses, then refills a list through conset.FillListView.
' Item 0 of each list is "ALL"; when it is checked, that level adds no filter. Otherwise the code
' after the backtick in each checked item's text is collected. The upper lists' check states must
' therefore be set before a lower list is filled. Enter handlers enlarge a list and Leave handlers
' shrink it, with BackColorSk called with 1 and 0 respectively.
Partial Public Class FrmTagedMinusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F1 rebuilds the sub-product list using only the most specific level that has a real
    ''' selection. Checked products win over product groups, then stock groups, then metals. The
    ''' chosen level's filter is the only one applied; for example, checked products ignore any
    ''' metal selection.
    ''' </summary>
    Private Sub LstSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            Dim i As Integer
            With LstSubProName
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            Dim i As Integer
            With LstSubProName
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Str, StrJoin As String
            Str = ""
            StrJoin = ""
            With LstMetal
                ' An empty list gets one column and an "ALL" row so that Items(0) exists for the
                ' checks below. If nothing is checked, "ALL" is checked, so an untouched list
                ' means no filter.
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
            ' Each nested test falls to the next level up only when the current level's "ALL" is
            ' checked.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            Dim I As Integer
                            For I = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(I).Checked = True Then
                                    If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                                    ' The code is taken from after the first backtick and wrapped
                                    ' in quotes, with embedded single quotes doubled. For example,
                                    ' "GOLD`G1" gives InStr 5, Mid from 6, "G1", appended as 'G1'.
                                    ' Text with no backtick gives InStr 0, so Mid starts at 1 and
                                    ' the whole text is used.
                                    StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(StrJoin) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' Walks Metal to StockType to StockGroup to ProductGroup, skipping
                            ' rows whose Active is 'N'. Only ProductGroup is qualified with
                            ' conset.MAINDB; the other tables resolve in the connection's default
                            ' database.
                            StrJoin = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrJoin) & "))))) "
                        End If
                    Else
                        Dim I As Integer
                        For I = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(I).Checked = True Then
                                If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                                StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(StrJoin) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                        StrJoin = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(StrJoin) & ")) "
                    End If
                Else
                    Dim I As Integer
                    For I = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(I).Checked = True Then
                            If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                            StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(StrJoin) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                    ' Product group codes are matched directly against the product's group code.
                    StrJoin = " and isnull(P.ProductGroupCode,0) in(" & Trim(StrJoin) & ") "
                End If
            Else
                Dim I As Integer
                For I = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(I).Checked = True Then
                        If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                        ' Product codes go through Val and are left unquoted, so the IN list is
                        ' numeric. Text after the backtick that is not a number becomes 0.
                        StrJoin = StrJoin & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(StrJoin) = "" Then MsgBox("Please Select Any Product") : Exit Sub
                StrJoin = " and isnull(P.Procode,0) in(" & Trim(StrJoin) & ") "
            End If
            Str = Str & StrJoin
            StrJoin = ""
            ' StrStr is a class-level string. Only active sub-products of active products are
            ' listed.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' The class-level ProductfilterP text is appended after the selection filter, so it
            ' applies on every path.
            StrStr = StrStr & Str & ProductfilterP
            StrStr = StrStr & " order by SubProName"
            ' FillListView receives the column width 220 and the "ALL" caption, and its return
            ' value replaces the control reference.
            LstSubProName = conset.FillListView(LstSubProName, 220, StrStr, conSet.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        ' Collapses the list back to a single-row height when focus leaves, and resets the column
        ' to the width used when it is filled.
        BackColorSk(sender, 0)
        LstProName.Height = 23
        LstProName.Columns(0).Width = 220
    End Sub

    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        ' Same collapse as the product list, applied to sub-products.
        BackColorSk(sender, 0)
        LstSubProName.Height = 23
        LstSubProName.Columns(0).Width = 220
    End Sub

    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        ' On entry the list grows to 216 high and its column widens to 550 so that long names can
        ' be read while checking items.
        BackColorSk(sender, 1)
        LstMetal.Height = 216
        LstMetal.Width = 258
        LstMetal.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter turns the checked metals into a stock-type filter, refills the stock group list from
    ''' it, and moves focus to DtpFrDate. F1 loads the metal list itself.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str, StrJoin As String
            Str = ""
            StrJoin = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim I As Integer
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                        StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrJoin) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ' StockGroup rows carry StockTypeCode, so metals are matched through StockType and
                ' Metal without involving ProductGroup.
                StrJoin = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrJoin) & "))) "
            End If
            ' With "ALL" checked, StrJoin is still empty here, so every active stock group is
            ' listed.
            Str = StrJoin
            LstStockGroup = conset.FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & Str & " order by Name", conset.MainCon, "ALL")
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstMetal
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstMetal
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Reloads all active metals; the "ALL" row is added by FillListView.
            LstMetal = conset.FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", conSet.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        BackColorSk(sender, 0)
        LstMetal.Height = 23
        LstMetal.Width = 258
        ' The column is reset to 125, the same width used when an empty metal list gets its "ALL"
        ' row.
        LstMetal.Columns(0).Width = 125
    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
        LstStockGroup.Height = 216
        LstStockGroup.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter combines the metal and stock group filters with AND, unlike the sub-product F1 path,
    ''' then fills product groups and focuses them. For example, metal G1 checked with stock group
    ''' "ALL" gives Str = " and StockGroupCode in(Select ... MetalCode in('G1')))) ". Checking stock
    ''' group 'S5' as well appends " and StockGroupCode in('S5') ".
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Str, StrJoin As String
            Str = ""
            StrJoin = ""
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
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim I As Integer
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                        StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrJoin) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ' The metal filter is expressed on StockGroupCode because the query it feeds
                ' selects from ProductGroup.
                StrJoin = " and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrJoin) & ")))) "
            End If
            Str = Str & StrJoin
            ' Cleared so that the stock group codes start a fresh list instead of extending the
            ' metal codes.
            StrJoin = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                Dim I As Integer
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                        StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrJoin) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                ' Stock group codes are quoted as strings, as metal codes are.
                StrJoin = " and StockGroupCode in(" & Trim(StrJoin) & ") "
            End If
            Str = Str & StrJoin
            StrJoin = ""
            LstProductGroup = conset.FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & Str & " order by Name", conset.MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstStockGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstStockGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the metal-driven refill that LstMetal's Enter performs, but keeps focus
            ' here. This lets the stock groups be reloaded after the metal selection changes.
            Dim StrMetal, StrJoin As String
            StrMetal = ""
            StrJoin = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim I As Integer
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(StrJoin) <> "" Then StrJoin = StrJoin & ","
                        StrJoin = StrJoin & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrJoin) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                StrJoin = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrJoin) & "))) "
            End If
            StrMetal = StrJoin
            ' Uses conSet, the same object as conset, since Visual Basic names are
            ' case-insensitive.
            LstStockGroup = conSet.FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & StrMetal & " order by Name", conSet.MainCon, "ALL")
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        ' Shrinks back to single-row height and the 220 column width when focus moves on.
        BackColorSk(sender, 0)
        LstStockGroup.Height = 23
        LstStockGroup.Columns(0).Width = 220
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        ' Like the other Enter handlers, the list expands to 216 high with a 550 column for
        ' checking items.
        BackColorSk(sender, 1)
        LstProductGroup.Height = 216
        LstProductGroup.Columns(0).Width = 550
    End Sub

End Class
