' Drives a chain of checked-list filters for a report: metals narrow the stock groups, metals and
' stock groups narrow the product groups, and all three narrow the products. The Enter key in each
' list reads the checked items of that list and of the lists above it. It turns their codes into
' SQL IN clauses, reloads the next list through FillListView with an ALL entry, and moves focus
' on; F1 instead reloads the list itself from the lists above it without moving focus. Item 0 of
' each list acts as ALL, meaning no filter, and is checked by default when nothing is checked.
' Ctrl+A and Ctrl+R check or clear every item, and focus handlers enlarge a list while it is
' active and shrink it on leave.
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter turns the checked metals into a stock-type filter, reloads the stock group list with
    ''' it and jumps to the from-date picker; F1 reloads the metal list itself.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim MetalCode As String = "", Code As String = "", I As Integer
            With LstMetal
                ' An empty list gets one column and an ALL item so that Items(0) exists for the
                ' checks below; without it, Items(0) would throw.
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                ' Nothing checked counts as ALL, so a selection is never empty when the filter is
                ' built.
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            ' A checked ALL wins over any other checks: Code stays empty and the stock group query
            ' gets no metal filter.
            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        ' A comma goes only between entries, so the first code has none.
                        If Trim(Code) <> "" Then Code = Code & ","
                        ' The code is the text after the first backtick, or the whole text when
                        ' there is none, because InStr then returns 0 and Mid starts at 1; for
                        ' "Gold`G1", InStr gives 5 and Mid from 6 yields G1, which is added as
                        ' 'G1'. Single quotes inside are doubled so they stay within the SQL
                        ' literal.
                        Code = Code & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                ' Reached when every checked item below ALL trims to an empty code; the handler
                ' stops without reloading anything.
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Metal codes map to Metal_Code and then to stock types, and the stock group list
                ' keeps only rows whose stocktypecode is among them.
                Code = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Code) & "))) "
            End If
            MetalCode = Code
            ' The where clause already holds the active test, so the metal clause starts with and;
            ' the ListView that FillListView returns is assigned back to the field.
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & MetalCode & " order by Name", MainCon, "ALL")

            ' After the stock groups are reloaded, focus goes to the date picker rather than to
            ' the stock group list.
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstMetal
                ' Ctrl+A also checks ALL, so the next Enter ignores the individual checks and
                ' applies no metal filter.
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstMetal
                ' Ctrl+R clears everything; a later Enter then checks ALL again through the
                ' empty-selection rule.
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 loads only active metals, with ALL as the first item; it is the only place in
            ' these handlers that fills LstMetal.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Passes 0 to BackColorSk, where the Enter handlers pass 1, and shrinks the list back to a
    ''' fixed compact size.
    ''' </summary>
    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        BackColorSk(sender, 0)
        LstMetal.Height = 77
        LstMetal.Width = 243
        LstMetal.Columns(0).Width = 215
    End Sub

    ''' <summary>
    ''' While focused, the list is made tall and its column wide enough for long names; the Leave
    ''' handler undoes both.
    ''' </summary>
    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
        LstStockGroup.Height = 216
        LstStockGroup.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter combines the metal and stock group selections into filters for the product group list
    ''' and focuses that list; F1 rebuilds this list from the metal selection alone.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer, Code As String = "", MetalCode As String = ""
            ' The lists above get the same empty-list and default-ALL treatment as in the metal
            ' handler, since they may not have been filled yet.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' The metal filter is expressed on StockGroupCode here because it is applied to
                ' the ProductGroup table: metal leads to stock types, then to active stock groups.
                Code = " and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Code) & ")))) "
            End If
            ' MetalCode collects every clause, each joined with and, so a product group must pass
            ' both the metal test and the stock group test.
            MetalCode &= Code

            ' Code is reset before each list so that codes from one list never leak into the next
            ' clause.
            Code = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' Example: checking two stock groups whose codes are 3 and 7 gives " and
                ' StockGroupCode in('3','7') ".
                Code = " and StockGroupCode in(" & Trim(Code) & ") "
            End If
            MetalCode &= Code

            Code = ""
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & MetalCode & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstStockGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstStockGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the metal handler's Enter logic to reload the stock group list, but keeps
            ' focus here so the user can check items straight away.
            Dim I As Integer, Code As String = "", MetalCode As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                Code = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Code) & "))) "
            End If
            MetalCode = Code
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & MetalCode & " order by Name", MainCon, "ALL")

        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)
        LstStockGroup.Height = 23
        LstStockGroup.Columns(0).Width = 220
    End Sub

    ''' <summary>
    ''' Selection changes do nothing; the filters read only the check boxes, and only when a key is
    ''' pressed.
    ''' </summary>
    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
        LstProductGroup.Height = 216
        LstProductGroup.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter narrows the product list by all three selections in turn and focuses it; F1 reloads
    ''' the product group list from the metal and stock group selections.
    ''' </summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer, Code As String = "", MetalCode As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With


            With LstProductGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Products are filtered only by ProductGroupCode, so the metal filter climbs from
                ' product group through stock group and stock type to metal. Only the ProductGroup
                ' table here is qualified with MAINDB.
                Code = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Code) & "))))) "
            End If
            MetalCode &= Code
            Code = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' Checked stock groups are mapped to their product groups, so a product passes
                ' when its group belongs to any checked stock group.
                Code = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(Code) & ")) "
            End If
            MetalCode &= Code

            Code = ""
            If LstProductGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Product Group")
                    Exit Sub
                End If
                ' Product group codes are compared directly; together with the two earlier
                ' clauses, a product must pass all three tests.
                Code = " and ProductGroupCode in(" & Trim(Code) & ") "
            End If
            MetalCode &= Code

            Code = ""
            ' With ALL checked in all three lists, MetalCode is empty and every active product is
            ' listed.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' " & MetalCode & " order by Name", MainCon, "ALL")
            LstProName.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstProductGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            Dim I As Integer
            With LstProductGroup
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' This builds the filter the same way as the stock group Enter handler, so F1 here
            ' gives the product group list the same contents that Enter there would.
            Dim I As Integer, Code As String = "", MetalCode As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With

            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                Code = " and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(Code) & ")))) "
            End If
            MetalCode &= Code

            Code = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Code) <> "" Then Code = Code & ","
                        Code = Code & "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(Code) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                Code = " and StockGroupCode in(" & Trim(Code) & ") "
            End If
            MetalCode &= Code

            Code = ""
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & MetalCode & " order by Name", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the product group list back to a single-row height after the enlarged view set by
    ''' its Enter handler.
    ''' </summary>
    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
        LstProductGroup.Height = 23
        LstProductGroup.Columns(0).Width = 220
    End Sub

    Private Sub LstSubProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.SelectedIndexChanged

    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged

    End Sub

    Private Sub LstProName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.SelectedIndexChanged

    End Sub

    Private Sub CboStockBranchTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockBranchTo.SelectedIndexChanged

    End Sub

End Class
