' Drives a chain of checkable lists on the order report form: metal, stock group, product group,
' product and sub-product. Each list's keyboard handler builds a SQL condition from the checked
' entries of the lists before it and reloads the next list. Item 0 of each list is treated as ALL:
' while it is checked, that list adds no condition; otherwise the text after the first backtick of
' each checked item becomes a code in an IN(...) clause. Enter on metals loads stock groups, Enter
' on stock groups loads product groups, and F1 on sub-products reloads sub-products from the
' narrowest list not left on ALL. Ctrl+A and Ctrl+R check or clear every item, and each list grows
' to 216 pixels high while focused and shrinks to 23 when left.
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expands the sub-product list while it has focus; the Leave handler puts back height 23 and
    ''' column width 220. BackColorSk is passed 1 on Enter and 0 on Leave.
    ''' </summary>
    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
        LstSubProName.Height = 216
        LstSubProName.Columns(0).Width = 550
    End Sub

    Private Sub LstSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        ' Enter only moves on to CmbParty without reloading anything; F1 is the key that reloads
        ' this list.
        If e.KeyCode = Keys.Enter Then
            CmbParty.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstSubProName
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstSubProName
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim MetalStr As String = ""
            Dim stocktypecode As String = ""
            ' Each upstream list gets a single "ALL" item if it is empty and has item 0 checked if
            ' nothing is checked. This keeps the Items(0) reads below from failing on an empty
            ' list and makes an untouched list mean no filter.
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
            ' The nested tests fall through to a wider list only while the narrower one is on ALL.
            ' Example: products ALL, product groups ALL, stock groups SG1 and SG2 checked takes
            ' the stock-group branch, and the metal selection is ignored.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' With all four lists on ALL, stocktypecode stays empty, so sub-products
                        ' are limited only by the active flags and Productfilter.
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            Dim Int As Integer
                            ' Starts at 1 to skip ALL. Item text "GOLD`G1" yields 'G1'. Text with
                            ' no backtick makes InStr return 0, so Mid takes the whole text. Codes
                            ' are quoted and comma-joined, e.g. 'G1','S2'.
                            For Int = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(Int).Checked = True Then
                                    If Trim(stocktypecode) <> "" Then stocktypecode = stocktypecode & ","
                                    stocktypecode = stocktypecode & "'" & Trim(Mid(LstMetal.Items(Int).Text, InStr(Trim(LstMetal.Items(Int).Text), "`") + 1)) & "'"
                                End If
                            Next
                            ' Stops with a message, leaving the sub-product list untouched, when
                            ' no code was collected.
                            If Trim(stocktypecode) = "" Then MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly) : Exit Sub
                            ' Metal codes reach products through nested lookups: Metal to
                            ' StockType by Metal_Code, StockType to active StockGroup, StockGroup
                            ' to active ProductGroup in the MAINDB database, then
                            ' P.ProductGroupCode.
                            stocktypecode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(stocktypecode) & "))))) "
                        End If
                    Else
                        Dim Int As Integer
                        For Int = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(Int).Checked = True Then
                                If Trim(stocktypecode) <> "" Then stocktypecode = stocktypecode & ","
                                stocktypecode = stocktypecode & "'" & Trim(Mid(LstStockGroup.Items(Int).Text, InStr(Trim(LstStockGroup.Items(Int).Text), "`") + 1)) & "'"
                            End If
                        Next
                        If Trim(stocktypecode) = "" Then MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly) : Exit Sub
                        ' Checked stock-group codes pick product groups by StockGroupCode, and
                        ' those group codes then limit P.ProductGroupCode.
                        stocktypecode = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(stocktypecode) & ")) "
                    End If
                Else
                    Dim Int As Integer
                    For Int = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(Int).Checked = True Then
                            If Trim(stocktypecode) <> "" Then stocktypecode = stocktypecode & ","
                            stocktypecode = stocktypecode & "'" & Trim(Mid(LstProductGroup.Items(Int).Text, InStr(Trim(LstProductGroup.Items(Int).Text), "`") + 1)) & "'"
                        End If
                    Next
                    If Trim(stocktypecode) = "" Then MsgBox("Please Select Any Product Group", MsgBoxStyle.OkOnly) : Exit Sub
                    ' Product-group codes are matched directly against P.ProductGroupCode with no
                    ' lookup.
                    stocktypecode = " and isnull(P.ProductGroupCode,0) in(" & Trim(stocktypecode) & ") "
                End If
            Else
                Dim Intpro As Integer
                For Intpro = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(Intpro).Checked = True Then
                        If Trim(stocktypecode) <> "" Then stocktypecode = stocktypecode & ","
                        ' Product codes pass through Val and are left unquoted, so "RING`12" adds
                        ' 12. A code part that is not numeric becomes 0.
                        stocktypecode = stocktypecode & Val(Trim(Mid(LstProName.Items(Intpro).Text, InStr(Trim(LstProName.Items(Intpro).Text), "`") + 1)))
                    End If
                Next
                If Trim(stocktypecode) = "" Then MsgBox("Please Select Any Product", MsgBoxStyle.OkOnly) : Exit Sub
                ' Filters on the product's own code rather than on its group.
                stocktypecode = " and isnull(P.Procode,0) in(" & Trim(stocktypecode) & ") "
            End If
            ' MetalStr starts empty, so it ends up holding just the one condition chosen above.
            MetalStr = MetalStr & stocktypecode
            stocktypecode = ""


            '*********************************SubProduct Code*************************************************
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode" & _
                   " where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' The chosen condition and then Productfilter are appended unchanged after the
            ' active-flag tests. Productfilter must therefore be empty or a leading " and ..."
            ' condition for the SQL to stay valid.
            StrStr = StrStr & MetalStr & Productfilter
            StrStr = StrStr & " order by SubProName"
            ' The query returns Name and Code columns sorted by name. FillListView is given width
            ' 220, MainCon and "ALL", and its return value replaces LstSubProName.
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
            '************************************************************************************
        End If
    End Sub

    ''' <summary>
    ''' Collapses the product list back to a one-row height and the narrower column width.
    ''' </summary>
    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        BackColorSk(sender, 0)
        LstProName.Height = 23
        LstProName.Columns(0).Width = 220
    End Sub

    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        BackColorSk(sender, 0)
        LstSubProName.Height = 23
        LstSubProName.Columns(0).Width = 220
    End Sub


    '*************************************************Formula Metal****************************************************

    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        ' Uses the same expand-on-focus sizing as the other lists; LstMetal_Leave reverses it.
        BackColorSk(sender, 1)
        LstMetal.Height = 216
        LstMetal.Columns(0).Width = 550
    End Sub

    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        ' Enter on metals reloads stock groups filtered by the checked metals and moves focus to
        ' them, continuing the chain.
        If e.KeyCode = Keys.Enter Then
            Dim MetalStr As String = ""
            Dim StockTypeCode As String = ""
            With LstMetal
                ' Guarantees an "ALL" item 0 and at least one checked item before Items(0) is
                ' read.
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            ' With ALL checked, StockTypeCode stays empty and every active stock group is loaded.
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim Int As Integer
                For Int = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(Int).Checked = True Then
                        If Trim(StockTypeCode) <> "" Then StockTypeCode = StockTypeCode & ","
                        StockTypeCode = StockTypeCode & "'" & Trim(Mid(LstMetal.Items(Int).Text, InStr(Trim(LstMetal.Items(Int).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(StockTypeCode) = "" Then MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly) : Exit Sub
                ' Filters StockGroup.stocktypecode through StockType and Metal. For example, 'G1'
                ' keeps stock groups whose stock type belongs to the metal with MetalCode G1.
                StockTypeCode = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StockTypeCode) & "))) "
            End If
            MetalStr = StockTypeCode
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & MetalStr & " order by Name", MainCon, "ALL")
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstMetal
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstMetal
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list itself with no filter, at column width 550 to match the
            ' focused width.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        ' Shrinks the metal list back to one row when focus leaves.
        BackColorSk(sender, 0)
        LstMetal.Height = 23
        LstMetal.Columns(0).Width = 220
    End Sub


    '********************************************Formula StockGroup ****************************************************

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
        LstStockGroup.Height = 216
        LstStockGroup.Columns(0).Width = 550
    End Sub

    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        ' Enter on stock groups ANDs a metal condition and a stock-group condition on
        ' ProductGroup, reloads product groups and focuses them.
        If e.KeyCode = Keys.Enter Then
            Dim MetalStr As String = ""
            Dim StockTypeCode As String = ""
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
            ' Both LstMetal and LstStockGroup were normalised above, so their item 0 can be read
            ' safely here.
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim Int As Integer
                For Int = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(Int).Checked = True Then
                        If Trim(StockTypeCode) <> "" Then StockTypeCode = StockTypeCode & ","
                        StockTypeCode = StockTypeCode & "'" & Trim(Mid(LstMetal.Items(Int).Text, InStr(Trim(LstMetal.Items(Int).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(StockTypeCode) = "" Then MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly) : Exit Sub
                ' Metal codes are turned into active stock-group codes so the condition can test
                ' ProductGroup.StockGroupCode.
                StockTypeCode = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StockTypeCode) & ")))) "
            End If
            ' StockTypeCode is cleared after this and reused for the stock-group codes.
            MetalStr = MetalStr & StockTypeCode
            StockTypeCode = ""
            If LstStockGroup.Items(0).Checked = True Then

            Else
                Dim Int As Integer
                For Int = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(Int).Checked = True Then
                        If Trim(StockTypeCode) <> "" Then StockTypeCode = StockTypeCode & ","
                        StockTypeCode = StockTypeCode & "'" & Trim(Mid(LstStockGroup.Items(Int).Text, InStr(Trim(LstStockGroup.Items(Int).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(StockTypeCode) = "" Then MsgBox("Please Select Any Stock Group", MsgBoxStyle.OkOnly) : Exit Sub
                ' Example: metal G1 and stock group SG2 give " and StockGroupCode in(...G1...) and
                ' StockGroupCode in('SG2')", and a product group must satisfy both.
                StockTypeCode = " and StockGroupCode in(" & Trim(StockTypeCode) & ") "
            End If
            MetalStr = MetalStr & StockTypeCode
            StockTypeCode = ""

            ' Product groups load at column width 220, and their codes are what the sub-product F1
            ' handler later reads from LstProductGroup.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & MetalStr & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstStockGroup
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstStockGroup
                Dim I As Integer
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the stock-group list from the current metal selection without leaving
            ' this list. It uses the same query as Enter on LstMetal, so checks already made on
            ' stock groups are subject to whatever FillListView does with the list.
            Dim MetalStr As String = ""
            Dim StockTypeCode As String = ""
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                Dim Int As Integer
                For Int = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(Int).Checked = True Then
                        If Trim(StockTypeCode) <> "" Then StockTypeCode = StockTypeCode & ","
                        StockTypeCode = StockTypeCode & "'" & Trim(Mid(LstMetal.Items(Int).Text, InStr(Trim(LstMetal.Items(Int).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(StockTypeCode) = "" Then MsgBox("Please Select Any Metal", MsgBoxStyle.OkOnly) : Exit Sub
                StockTypeCode = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(StockTypeCode) & "))) "
            End If
            MetalStr = StockTypeCode
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & MetalStr & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        ' Collapses the stock-group list when focus leaves, matching the other lists.
        BackColorSk(sender, 0)
        LstStockGroup.Height = 23
        LstStockGroup.Columns(0).Width = 220
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        ' Expands the product-group list to the same focused size as the other lists.
        BackColorSk(sender, 1)
        LstProductGroup.Height = 216
        LstProductGroup.Columns(0).Width = 550
    End Sub

End Class
