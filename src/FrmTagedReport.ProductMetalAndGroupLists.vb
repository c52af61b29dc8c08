' Cascading filter lists for a tagged-item report, running from metal to stock group to product
' group to product to sub-product. Pressing Enter or F1 in one list reads the checked items of the
' lists above it and turns them into SQL IN clauses. It then refills a lower list through
' FillListView, using the form-level MainCon, MainDB, StrStr and ProductfilterP. In these lists,
' index 0 holds the "ALL" row, and when it is checked no filter is added for that level. The Enter
' and Leave handlers shown make a list tall while it has focus and shrink it to one row when focus
' leaves.
Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

#Region "List View Events"

    ''' <summary>
    ''' Enter moves focus on to CboTagType. Ctrl+A checks every row and Ctrl+R clears every row,
    ''' including the ALL row. F1 rebuilds the sub-product list from the current product, group and
    ''' metal selections.
    ''' </summary>
    Private Sub LstSubProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        Dim ii As Integer
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstSubProName
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstSubProName
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            Dim STS As String
            Dim Stg As String
            Stg = "" : STS = ""

            ' Each guard block makes sure the list has at least an ALL row and at least one
            ' checked row, so the Items(0) tests below never index an empty list. When nothing is
            ' checked, checking ALL means no filter for that level.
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

            ' Only the most specific level that is not ALL becomes the filter, and higher levels
            ' are then ignored. For example, with Product and Product Group both at ALL but two
            ' stock groups checked, only the stock-group clause is built, and the metal checks
            ' have no effect.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        ' If Metal ALL is checked as well, STS stays empty and every active
                        ' sub-product is listed.
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' The loop starts at 1 to skip the ALL row. The code is the text after
                            ' the first backtick, or the whole text if there is none. For example,
                            ' "GOLD`G1" gives InStr 5, so Mid starts at 6 and yields "G1". The
                            ' code is quoted with any apostrophes doubled, so two checked rows
                            ' give 'G1','S1'.
                            For ii = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(ii).Checked = True Then
                                    If Trim(STS) <> "" Then STS = STS & ","
                                    STS = STS & "'" & Replace(Trim(Mid(LstMetal.Items(ii).Text, InStr(Trim(LstMetal.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' Rows can be checked while none past index 0 is checked, for example
                            ' after Ctrl+R followed by a single click on a row. That leaves STS
                            ' empty, so the user is warned and nothing is refilled.
                            If Trim(STS) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            End If
                            ' Metal codes reach products through the chain Metal to StockType to
                            ' StockGroup to ProductGroup. Only the ProductGroup table is qualified
                            ' with MainDB, while the inner tables resolve on the connection's
                            ' current database.
                            STS = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MainDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(STS) & "))))) "
                        End If
                    Else
                        For ii = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(ii).Checked = True Then
                                If Trim(STS) <> "" Then STS = STS & ","
                                STS = STS & "'" & Replace(Trim(Mid(LstStockGroup.Items(ii).Text, InStr(Trim(LstStockGroup.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(STS) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        End If
                        ' Stock group codes match directly against ProductGroup.StockGroupCode,
                        ' with no Active test on the groups.
                        STS = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MainDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(STS) & ")) "
                    End If
                Else
                    For ii = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(ii).Checked = True Then
                            If Trim(STS) <> "" Then STS = STS & ","
                            STS = STS & "'" & Replace(Trim(Mid(LstProductGroup.Items(ii).Text, InStr(Trim(LstProductGroup.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(STS) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    End If
                    ' Product group codes are compared straight against the product's
                    ' ProductGroupCode.
                    STS = " and isnull(P.ProductGroupCode,0) in(" & Trim(STS) & ") "
                End If
            Else
                For ii = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(ii).Checked = True Then
                        If Trim(STS) <> "" Then STS = STS & ","
                        ' Product codes go through Val and are added unquoted, so "RING`12"
                        ' contributes 12. Text with no leading number contributes 0.
                        STS = STS & Val(Trim(Mid(LstProName.Items(ii).Text, InStr(Trim(LstProName.Items(ii).Text), "`") + 1)))
                    End If
                Next
                If Trim(STS) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                STS = " and isnull(P.Procode,0) in(" & Trim(STS) & ") "
            End If

            ' Stg collects the chosen clause. ProductfilterP is appended after it unchanged, so
            ' whatever it holds must already begin with its own connector.
            Stg = Stg & STS
            STS = ""
            ' StrStr is shared form state, and here it is overwritten with the full query. Both
            ' the sub-product and the product must be active, where NULL counts as active.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr + Stg + ProductfilterP
            StrStr = StrStr & " order by SubProName"
            ' FillListView returns the list that is assigned back. The "ALL" argument matches the
            ' label the guard blocks place at index 0.
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
        End If

    End Sub
    ''' <summary>
    ''' Collapses the product list to a single row, and calls BackColorSk with 0 to undo the 1 that
    ''' the Enter handlers pass.
    ''' </summary>
    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        Call BackColorSk(sender, 0)
        LstProName.Height = 23
        LstProName.Columns(0).Width = 220
    End Sub
    ''' <summary>
    ''' Same collapse for the sub-product list.
    ''' </summary>
    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        Call BackColorSk(sender, 0)
        LstSubProName.Height = 23
        LstSubProName.Columns(0).Width = 220
    End Sub

    ''' <summary>
    ''' The expanded column width of 550 is wider than the 243-pixel list, so long names stay
    ''' readable by scrolling sideways.
    ''' </summary>
    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        Call BackColorSk(sender, 1)
        LstMetal.Height = 216
        LstMetal.Width = 243
        LstMetal.Columns(0).Width = 550

    End Sub

    ''' <summary>
    ''' Enter refills the stock group list filtered by the checked metals, then jumps focus to
    ''' DtpToDate rather than to the stock group list. F1 reloads the metal list itself from the
    ''' Metal table without any filter.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        Dim ii As Integer
        Dim StrStk As String
        If e.KeyCode = Keys.Enter Then
            Dim stm As String
            stm = "" : StrStk = ""


            ' The 125 column width matches the collapsed width restored in LstMetal_Leave.
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With


            If LstMetal.Items(0).Checked = True Then
            Else
                For ii = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(ii).Checked = True Then
                        If Trim(StrStk) <> "" Then StrStk = StrStk & ","
                        StrStk = StrStk & "'" & Replace(Trim(Mid(LstMetal.Items(ii).Text, InStr(Trim(LstMetal.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrStk) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Stock groups are tied to metals through their stocktypecode, passing through
                ' StockType on the way to Metal.
                StrStk = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrStk) & "))) "
            End If

            stm = StrStk
            ' If Metal ALL is checked, stm is empty and every active stock group is loaded.
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & stm & " order by Name", MainCon, "ALL")
            DtpToDate.Focus()


        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then

            With LstMetal
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstMetal
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Reloading metals does not refresh the lists below, so they keep their previous
            ' contents until Enter or F1 is pressed in them.
            LstMetal = FillListView(LstMetal, 550, "select MetalName Name,MetalCode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Restores the collapsed size, 149 wide with a 125 column, undoing the enlargement made in
    ''' LstMetal_Enter.
    ''' </summary>
    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        Call BackColorSk(sender, 0)
        LstMetal.Height = 23
        LstMetal.Width = 149
        LstMetal.Columns(0).Width = 125
    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        Call BackColorSk(sender, 1)
        LstStockGroup.Height = 216
        LstStockGroup.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter combines the metal and stock group selections with AND, refills the product group list
    ''' and moves focus to it. F1 repeats the metal-filtered refill of this list without moving
    ''' focus.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        Dim ii As Integer
        Dim StrStk As String
        If e.KeyCode = Keys.Enter Then
            Dim stm As String
            stm = "" : StrStk = ""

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
                For ii = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(ii).Checked = True Then
                        If Trim(StrStk) <> "" Then StrStk = StrStk & ","
                        StrStk = StrStk & "'" & Replace(Trim(Mid(LstMetal.Items(ii).Text, InStr(Trim(LstMetal.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrStk) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' This filter is applied to ProductGroup rows, so the metal condition is routed
                ' through a StockGroup subquery instead of through stocktypecode directly.
                StrStk = " and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(StrStk) & ")))) "
            End If

            ' The two clauses are concatenated, so a product group must satisfy both. For example,
            ' with metal G1 and stock group 5 checked, only product groups that are in group 5 and
            ' also under a G1 stock type are listed.
            stm = stm & StrStk
            StrStk = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For ii = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(ii).Checked = True Then
                        If Trim(StrStk) <> "" Then StrStk = StrStk & ","
                        StrStk = StrStk & "'" & Replace(Trim(Mid(LstStockGroup.Items(ii).Text, InStr(Trim(LstStockGroup.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(StrStk) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' Stock group codes are quoted like text even though they are matched against
                ' StockGroupCode, and SQL Server converts the type for the comparison.
                StrStk = " and StockGroupCode in(" & Trim(StrStk) & ") "
            End If

            stm = stm & StrStk
            StrStk = ""

            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & stm & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()

        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then

            With LstStockGroup
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstStockGroup
                For ii = 0 To .Items.Count - 1
                    .Items(ii).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then

            Dim sts As String
            Dim stm As String
            stm = "" : sts = ""

            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With

            ' Same metal clause as the Enter branch of LstMetal_KeyDown, so F1 here gives the
            ' stock group list that pressing Enter on the metal list would produce.
            If LstMetal.Items(0).Checked = True Then
            Else
                For ii = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(ii).Checked = True Then
                        If Trim(sts) <> "" Then sts = sts & ","
                        sts = sts & "'" & Replace(Trim(Mid(LstMetal.Items(ii).Text, InStr(Trim(LstMetal.Items(ii).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(sts) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                sts = " and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(sts) & "))) "
            End If
            stm = sts
            LstStockGroup = FillListView(LstStockGroup, 220, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' " & stm & " order by Name", MainCon, "ALL")

        End If
    End Sub

    ''' <summary>
    ''' Collapses the stock group list back to one row with a 220 column, the width also used when
    ''' its ALL row is created.
    ''' </summary>
    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        Call BackColorSk(sender, 0)
        LstStockGroup.Height = 23
        LstStockGroup.Columns(0).Width = 220
    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Expands the product group list while it has focus, mirroring the other Enter handlers.
    ''' </summary>
    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        Call BackColorSk(sender, 1)
        LstProductGroup.Height = 216
        LstProductGroup.Columns(0).Width = 550
    End Sub

#End Region


End Class
