' Handles keyboard and focus events for the product-group filter list and the opening check box of
' the order report form. Pressing Enter in the product-group list turns the metal, stock-group and
' product-group check lists into SQL IN filters. These filters are chained so each one narrows the
' product groups, and the product list is then reloaded through conset.FillListView. F1 instead
' reloads the product-group list itself from the metal and stock-group choices. In each of these
' lists the top item is ALL, and when it is checked that list adds no filter.
Partial Public Class FrmOrderReport
    Inherits System.Windows.Forms.Form

    Private Sub LstProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim StrMetalCode As String = ""
            Dim strcode As String = ""
            ' An empty list gets one column and a lone ALL item, and a list with nothing checked
            ' gets item 0 checked. Items(0) below therefore always exists, and at least one item
            ' is checked.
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


            ' i is never assigned, so it stays 0 and Items(i) is always the ALL item at the top; M
            ' walks the remaining items from index 1.
            Dim i As Integer, M As Integer

            ' With ALL checked the metal list adds no filter, even if other metals are also
            ' checked.
            If LstMetal.Items(i).Checked = True Then
            Else
                For M = i + 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(M).Checked = True Then
                        If Not Trim(strcode) = "" Then strcode = strcode & ","
                        ' Each code is the text after the first backtick, trimmed, with single
                        ' quotes doubled for the SQL literal; with no backtick InStr gives 0 and
                        ' Mid returns the whole text. Example: checked items Gold`G1 and
                        ' Silver`S'1 build 'G1','S''1'.
                        strcode = strcode & "'" & Replace(Trim(Mid(LstMetal.Items(M).Text, InStr(Trim(LstMetal.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strcode) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Metal codes reach product groups through Metal, StockType and StockGroup, and
                ' rows whose Active is 'N' are dropped at the ProductGroup and StockGroup levels.
                ' Only ProductGroup is qualified with conset.MAINDB.
                strcode = " and ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(strcode) & "))))) "
            End If

            ' Each filter starts with " and ", so the lists combine as AND conditions; strcode is
            ' cleared before the next list reuses it.
            StrMetalCode = StrMetalCode & strcode : strcode = ""
            If LstStockGroup.Items(i).Checked = True Then
            Else
                For M = i + 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(M).Checked = True Then
                        If Not Trim(strcode) = "" Then strcode = strcode & ","
                        strcode = strcode & "'" & Replace(Trim(Mid(LstStockGroup.Items(M).Text, InStr(Trim(LstStockGroup.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strcode) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' Stock groups restrict product groups directly, with no Active test at this
                ' level.
                strcode = " and ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode in(" & Trim(strcode) & ")) "
            End If
            StrMetalCode = StrMetalCode & strcode : strcode = ""
            If LstProductGroup.Items(i).Checked = True Then
            Else
                For M = i + 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(M).Checked = True Then
                        If Not Trim(strcode) = "" Then strcode = strcode & ","
                        strcode = strcode & "'" & Replace(Trim(Mid(LstProductGroup.Items(M).Text, InStr(Trim(LstProductGroup.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strcode) = "" Then
                    MsgBox("Please Select Any Product Group")
                    Exit Sub
                End If
                strcode = " and ProductGroupCode in(" & Trim(strcode) & ") "
            End If

            StrMetalCode = StrMetalCode & strcode : strcode = ""

            ' StrMetalCode follows the Product table's own Active test inside the WHERE clause;
            ' the final "ALL" argument matches the top item the other lists rely on.
            LstProName = conset.FillListView(LstProName, 220, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & StrMetalCode & " order by Name", conset.MainCon, "ALL")
            LstProName.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstProductGroup
                ' Ctrl+A checks every item, ALL included, so the next Enter applies no
                ' product-group filter.
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstProductGroup
                For I As Integer = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then

            ' Same steps as Enter, but the product-group list is not read. Here the filters test
            ' ProductGroup's own StockGroupCode, so the product-group list is rebuilt from the
            ' current metal and stock-group choices.
            Dim StrMetalCode As String = ""
            Dim strcode As String = ""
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


            Dim i As Integer, M As Integer

            If LstMetal.Items(i).Checked = True Then
            Else
                For M = i + 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(M).Checked = True Then
                        If Not Trim(strcode) = "" Then strcode = strcode & ","
                        strcode = strcode & "'" & Replace(Trim(Mid(LstMetal.Items(M).Text, InStr(Trim(LstMetal.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strcode) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Unlike the Enter branch, this condition applies directly to ProductGroup rows
                ' and skips the ProductGroup subquery.
                strcode = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(strcode) & ")))) "
            End If

            StrMetalCode = StrMetalCode & strcode : strcode = ""
            If LstStockGroup.Items(i).Checked = True Then
            Else
                For M = i + 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(M).Checked = True Then
                        If Not Trim(strcode) = "" Then strcode = strcode & ","
                        strcode = strcode & "'" & Replace(Trim(Mid(LstStockGroup.Items(M).Text, InStr(Trim(LstStockGroup.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strcode) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                strcode = " and StockGroupCode in(" & Trim(strcode) & ") "
            End If
            StrMetalCode = StrMetalCode & strcode : strcode = ""
            ' The rebuilt list replaces the current checks, so any earlier product-group selection
            ' is lost.
            LstProductGroup = conset.FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & StrMetalCode & " order by Name", conset.MainCon, "ALL")

        End If

    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
        ' Leaving collapses the list back to a single-row height and restores the column width;
        ' BackColorSk gets 0 here, while the opening box uses 1 on enter and 2 on leave.
        LstProductGroup.Height = 23
        LstProductGroup.Columns(0).Width = 220
    End Sub
    Private Sub LstSubProName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSubProName.SelectedIndexChanged

    End Sub
    Private Sub LstMetal_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.SelectedIndexChanged
    End Sub
    Private Sub ChkOpening_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        ' Enter moves focus straight on to CmdOK.
        If e.KeyCode = Keys.Enter Then CmdOK.Focus()
    End Sub

    Private Sub ChkOpening_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpening.Leave
        BackColorSk(sender, 2)
    End Sub
End Class
