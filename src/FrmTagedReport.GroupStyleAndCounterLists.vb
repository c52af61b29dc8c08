' Drives the keyboard and focus behaviour of the report's filter lists. The metal, stock group and
' product group checklists narrow one another through SQL IN clauses, and the choices made load
' the product-name and product-group lists through FillListView on MainCon; the style, counter and
' branch lists are loaded without those filters. The style and counter lists expand on Enter to
' height 216 and width 550, and on Leave the product group, style and counter lists collapse to
' height 23 and width 220. BackColorSk is called with 1 when a control gains focus and with 0 when
' it loses it. The Enter key moves focus along a fixed chain, Ctrl+A and Ctrl+R check or clear
' every item, and F1 reloads the focused list from the database, with item 0 of a checklist
' meaning ALL.
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter builds a product filter from all three checklists, fills LstProName and moves focus to
    ''' it. F1 instead rebuilds LstProductGroup from the metal and stock group choices only.
    ''' Modifiers must equal Control exactly, so Ctrl+Shift+A does nothing here.
    ''' </summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Querylist As String = "" : Dim STR As String = ""
            ' A list that has no items yet gets one column and a single ALL item. A list with
            ' nothing checked gets item 0 checked, so Items(0) exists when it is read below and an
            ' empty choice is treated as ALL.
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


            ' A checked ALL item adds no clause, even when other items are also checked. Otherwise
            ' each checked item from index 1 onward adds one quoted code.
            If LstMetal.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(STR) <> "" Then STR += ","
                        ' The code is the text after the first backtick, trimmed, with single
                        ' quotes doubled for the SQL literal. With no backtick, InStr returns 0,
                        ' so Mid starts at 1 and the whole text is used; for example "Gold`G1"
                        ' becomes 'G1'.
                        STR += "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(STR) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                ' Metal codes reach product groups by walking Metal to StockType to StockGroup to
                ' ProductGroup. ProductGroup and StockGroup rows whose Active is 'N' are dropped,
                ' and isnull makes a null Active count as kept. ProductGroup is read from the
                ' MAINDB database, while the inner tables resolve in the database that MainCon
                ' points to.
                STR = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(STR) & "))))) "
            End If
            ' Every clause starts with " and ", so Querylist can follow the base WHERE condition
            ' directly and the three filters combine as AND. If both a metal and a stock group are
            ' chosen, only products found in both sets remain.
            Querylist += STR : STR = ""

            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(STR) <> "" Then STR += ","
                        STR += "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(STR) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                ' Unlike the metal clause, this subquery does not test the Active flag on
                ' ProductGroup.
                STR = " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(STR) & ")) "
            End If
            Querylist += STR : STR = ""

            If LstProductGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(I).Checked = True Then
                        If Trim(STR) <> "" Then STR += ","
                        STR += "'" & Replace(Trim(Mid(LstProductGroup.Items(I).Text, InStr(Trim(LstProductGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(STR) = "" Then MsgBox("Please Select Any Product Group") : Exit Sub
                ' Product group codes filter the Product rows directly, with no subquery.
                STR = " and ProductGroupCode in(" & Trim(STR) & ") "
            End If
            Querylist += STR : STR = ""

            ' The list returned by FillListView is assigned back to the field. It uses column
            ' width 220 and passes the same ALL label that the seeding code above adds.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product with (nolock) where isnull(active,'')<>'N' " & Querylist & " order by Name", MainCon, "ALL")
            LstProName.Focus()
        Else
            ' Ctrl+A checks every item, including ALL at index 0; Ctrl+R below clears every item.
            If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
                With LstProductGroup
                    For I As Integer = 0 To .Items.Count - 1
                        .Items(I).Checked = True
                    Next
                End With
            Else
                If e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                    With LstProductGroup
                        For I As Integer = 0 To .Items.Count - 1
                            .Items(I).Checked = False
                        Next
                    End With
                Else
                    If e.KeyCode = Keys.F1 Then
                        ' F1 repeats the metal and stock group logic but filters ProductGroup rows
                        ' by StockGroupCode, so each clause stops one table earlier than on the
                        ' Enter path. LstProductGroup is not seeded here because its contents are
                        ' being replaced.
                        Dim Querylist As String = "" : Dim STR As String = ""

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
                            For I As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(I).Checked = True Then
                                    If Trim(STR) <> "" Then STR += ","
                                    STR += "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(STR) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                            ' This is the same metal walk as on the Enter path, but it ends at
                            ' StockGroup.
                            STR = " and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(STR) & ")))) "
                        End If
                        Querylist += STR : STR = ""

                        If LstStockGroup.Items(0).Checked = True Then
                        Else
                            For I As Integer = 1 To LstStockGroup.Items.Count - 1
                                If LstStockGroup.Items(I).Checked = True Then
                                    If Trim(STR) <> "" Then STR += ","
                                    STR += "'" & Replace(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(STR) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
                            STR = " and StockGroupCode in(" & Trim(STR) & ") "
                        End If
                        Querylist += STR : STR = ""

                        ' Only active product groups are listed, sorted by name. The ALL label is
                        ' passed so the reloaded list again has an ALL choice.
                        LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & Querylist & " order by Name", MainCon, "ALL")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shrinks the list back to one row when focus leaves, undoing the layout it has while being
    ''' edited.
    ''' </summary>
    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
        LstProductGroup.Height = 23
        LstProductGroup.Columns(0).Width = 220
    End Sub


    ''' <summary>
    ''' While focused, the style list opens as a 216-high, 550-wide drop-down; LstStyle_Leave
    ''' restores 23 and 220.
    ''' </summary>
    Private Sub LstStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Enter
        BackColorSk(sender, 1)
        LstStyle.Height = 216
        LstStyle.Columns(0).Width = 550
    End Sub
    Private Sub LstStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStyle.KeyDown
        ' Enter is handled before any shortcut check and moves focus on to CmbParty.
        If e.KeyCode = Keys.Enter Then CmbParty.Focus() : Exit Sub
        If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstStyle
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        Else
            If e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                With LstStyle
                    For I As Integer = 0 To .Items.Count - 1
                        .Items(I).Checked = False
                    Next
                End With
            Else
                If e.KeyCode = Keys.F1 Then
                    ' F1 reloads all active styles by name, without any filter taken from the
                    ' other lists.
                    LstStyle = FillListView(LstStyle, 220, "select StyleName Name,StyleCode Code from StyleMaster with (nolock) where isnull(active,'')<>'N' order by StyleName", MainCon, "ALL")
                End If
            End If
        End If
    End Sub
    Private Sub LstStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStyle.Leave
        BackColorSk(sender, 0)
        LstStyle.Height = 23
        LstStyle.Columns(0).Width = 220
    End Sub
    Private Sub LstStyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstStyle.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' While focused, the counter list expands in the same way as the style list.
    ''' </summary>
    Private Sub LstPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstPCounter.Enter
        BackColorSk(sender, 1)
        LstPCounter.Height = 216
        LstPCounter.Columns(0).Width = 550
    End Sub
    Private Sub LstPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstPCounter.KeyDown
        ' Enter moves focus to LstStyle, which in turn passes it to CmbParty.
        If e.KeyCode = Keys.Enter Then LstStyle.Focus() : Exit Sub
        If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstPCounter
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        Else
            If e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
                With LstPCounter
                    For I As Integer = 0 To .Items.Count - 1
                        .Items(I).Checked = False
                    Next
                End With
            Else
                If e.KeyCode = Keys.F1 Then
                    ' Counters load unfiltered, active only, ordered by counter name.
                    LstPCounter = FillListView(LstPCounter, 220, "select counter Name,CounterCode Code from PCounter with (nolock) where isnull(active,'')<>'N' order by Counter", MainCon, "ALL")
                End If
            End If
        End If
    End Sub
    Private Sub LstPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstPCounter.Leave
        BackColorSk(sender, 0)
        LstPCounter.Height = 23
        LstPCounter.Columns(0).Width = 220
    End Sub


    ''' <summary>
    ''' The branch control gets only the focus colour change, with no resize.
    ''' </summary>
    Private Sub CboStockBranchTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockBranchTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStockBranchTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockBranchTo.KeyDown
        ' Enter moves focus straight to CmdView, the last step in the chain.
        If e.KeyCode = Keys.Enter Then CmdView.Focus() : Exit Sub
        If e.KeyCode = Keys.F1 Then
            ' If the DEFAULTBRANCHCODE parameter has a numeric value of 0, all active branches
            ' load by name; Val returns 0 for blank or non-numeric text. Otherwise that branch
            ' gets Rno 1 and all the others get Rno 2, so a value of 5 lists branch 5 first.
            ' Within each Rno group the server chooses the order, because only rno is sorted. IIf
            ' evaluates both query strings in every case, and no ALL label is passed.
            Me.CboStockBranchTo = FillListView(Me.CboStockBranchTo, 550, CStr(IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno")), MainCon, "")
        End If
    End Sub

    ''' <summary>
    ''' On Leave, BackColorSk is called with 0 to match the call made in CboStockBranchTo_Enter.
    ''' </summary>
    Private Sub CboStockBranchTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
