' Builds cascading filters for a report form's product and sub-product pick lists. Each list is a
' checkable ListView whose item 0 is the "ALL" row. A key handler first makes sure every list
' above it has an ALL row and at least one checked item. It then builds an SQL IN filter from the
' most specific list that has ALL unchecked, and reloads the next list down through FillListView.
' Enter and F1 in the product list, and F1 in the sub-product list, run this path. Enter and Leave
' handlers enlarge and shrink the lists. The fields hold extra SQL fragments and the last
' sub-product query between these handlers.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Extra SQL text appended as-is after the product/group filter when F1 reloads the product
    ''' list. Because it follows existing where conditions, any text here must begin with a
    ''' connector such as " and".
    ''' </summary>
    Dim Productfilter As String
    ''' <summary>
    ''' Extra SQL text appended after the product/group filter in both sub-product queries, so it
    ''' can use the aliases S and P defined there.
    ''' </summary>
    Dim ProductfilterP As String
    ''' <summary>
    ''' Last sub-product query sent to FillListView; it is rebuilt from scratch on each use, so no
    ''' earlier filter carries over.
    ''' </summary>
    Dim StrStr As String
#Region "Lost Focus And Got Focus Event"
    ''' <summary>
    ''' Product Name In Key Down Event
    ''' </summary>
    ''' <remarks></remarks>
#Region "Lost Focus And Got Focus Event"
    ''' <summary>
    ''' Handles keys in the product list. Enter loads sub-products for the current selection and
    ''' moves focus to them. Ctrl+A and Ctrl+R check or uncheck every row. F1 reloads the product
    ''' list itself from the group and metal selections above it.
    ''' </summary>
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim str As String = ""
            Dim strfilter As String = ""
            ' An empty list gets an ALL row and a column, and a list with nothing checked gets ALL
            ' checked. This lets Items(0) below be read without failing, and an untouched list
            ' counts as "no restriction".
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
            With LstProName
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            ' Only one list drives the filter. Products are used if their ALL is unchecked,
            ' otherwise product groups, then stock groups, then metals. A checked ALL wins even if
            ' other rows are also checked. If all four have ALL checked, no group or product
            ' filter is added.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' Starts at 1 to skip the ALL row. The code is the text after the
                            ' first backtick; for example "Gold`G1" gives 'G1'. With "Silver`S1"
                            ' also checked, the list becomes 'G1','S1'.
                            For i As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(i).Checked = True Then
                                    If Trim(strfilter) <> "" Then
                                        strfilter = strfilter & ","
                                    End If
                                    ' Single quotes inside a code are doubled so the value stays
                                    ' one SQL string literal; for example O'X becomes 'O''X'.
                                    strfilter = strfilter & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(strfilter) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            Else
                                ' Walks from the chosen metal codes to Metal_Code, then StockType,
                                ' StockGroup and ProductGroup, keeping only active stock groups
                                ' and product groups. Only ProductGroup is qualified with MAINDB;
                                ' the other tables resolve against the connection's own database.
                                strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(strfilter) & "))))) "
                            End If
                        End If
                    Else
                        For i As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(i).Checked = True Then
                                If Trim(strfilter) <> "" Then
                                    strfilter = strfilter & ","
                                End If
                                strfilter = strfilter & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(strfilter) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        Else
                            ' Stock group codes map to product groups in MAINDB; this branch has
                            ' no Active condition on ProductGroup.
                            strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(strfilter) & ")) "
                        End If
                    End If
                Else
                    For i As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(strfilter) <> "" Then
                                strfilter = strfilter & ","
                            End If
                            strfilter = strfilter & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(strfilter) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    Else
                        ' Product group codes are compared directly as quoted strings against
                        ' P.ProductGroupCode.
                        strfilter = " and isnull(P.ProductGroupCode,0) in(" & Trim(strfilter) & ") "
                    End If
                End If
            Else
                For i As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(i).Checked = True Then
                        If Trim(strfilter) <> "" Then
                            strfilter = strfilter & ","
                        End If
                        ' Product codes go in unquoted through Val, so "Ring`12" adds 12. Text
                        ' that is not numeric becomes 0.
                        strfilter = strfilter & Val(Trim(Mid(LstProName.Items(i).Text, InStr(Trim(LstProName.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(strfilter) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                Else
                    ' Filters on the product key itself; the group and metal lists are ignored in
                    ' this branch.
                    strfilter = " and isnull(P.Procode,0) in(" & Trim(strfilter) & ") "
                End If
            End If
            str = str & strfilter
            strfilter = ""
            ' Lists active sub-products whose parent product is also active. Alias P is what every
            ' filter built above refers to.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & str & ProductfilterP
            StrStr = StrStr & " order by SubProName"
            ' The list returned by FillListView is assigned back to the field, and "ALL" is passed
            ' for its first row. Focus then moves on so the user continues down the chain.
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
            LstSubProName.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            ' Checks every row, including ALL, so the filter above treats the list as ALL.
            With LstProName
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            ' Unchecks every row. The next Enter or F1 re-checks ALL because nothing is left
            ' checked.
            With LstProName
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the product list from product group, stock group and metal only. The
            ' product list is not normalized here because its contents are about to be replaced.
            Dim str As String = ""
            Dim strfilter As String = ""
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

            ' Same precedence as above, one level higher: product groups first, then stock groups,
            ' then metals.
            If LstProductGroup.Items(0).Checked = True Then
                If LstStockGroup.Items(0).Checked = True Then
                    If LstMetal.Items(0).Checked = True Then
                    Else
                        For i As Integer = 1 To LstMetal.Items.Count - 1
                            If LstMetal.Items(i).Checked = True Then
                                If Trim(strfilter) <> "" Then
                                    strfilter = strfilter & ","
                                End If
                                strfilter = strfilter & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(strfilter) = "" Then
                            MsgBox("Please Select Any Metal")
                            Exit Sub
                        Else
                            strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(strfilter) & "))))) "
                        End If
                    End If
                Else
                    For i As Integer = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(i).Checked = True Then
                            If Trim(strfilter) <> "" Then
                                strfilter = strfilter & ","
                            End If
                            strfilter = strfilter & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(strfilter) = "" Then
                        MsgBox("Please Select Any Stock Group")
                        Exit Sub
                    Else
                        strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(strfilter) & ")) "
                    End If
                End If
            Else
                For i As Integer = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(i).Checked = True Then
                        If Trim(strfilter) <> "" Then
                            strfilter = strfilter & ","
                        End If
                        strfilter = strfilter & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(strfilter) = "" Then
                    MsgBox("Please Select Any Product Group")
                    Exit Sub
                Else
                    strfilter = " and isnull(P.ProductGroupCode,0) in(" & Trim(strfilter) & ") "
                End If
            End If
            ' Uses Productfilter, not ProductfilterP, since this query has only alias P and no
            ' sub-product table.
            str = str & strfilter & Productfilter
            strfilter = ""
            ' Reloads the product list in place, sorted by the Name alias; earlier checks in it
            ' are discarded and focus stays where it is.
            LstProName = FillListView(LstProName, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & str & " order by Name", MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' On entry the list is set to highlight state 1 and enlarged to 216 high with a 550-wide
    ''' column; LstSubProName_Leave restores 23 and 220.
    ''' </summary>
    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
        LstSubProName.Height = 216
        LstSubProName.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Handles keys in the sub-product list. Enter moves on to the tag type box without reloading.
    ''' Ctrl+A and Ctrl+R check or uncheck all rows. F1 reloads this list from the lists above it.
    ''' </summary>
    Private Sub LstSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Sub-product selections are not read here; the list keeps its checks for later use by
            ' the form.
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            With LstSubProName
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            With LstSubProName
                Dim i As Integer
                For i = 0 To .Items.Count - 1
                    .Items(i).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' Repeats the Enter logic of the product list step for step, including normalizing all
            ' four upstream lists, so both keys give the same query.
            Dim str As String = ""
            Dim strfilter As String = ""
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
            With LstProName
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then
                    .Items(0).Checked = True
                End If
            End With
            ' The product list decides first, then product group, stock group and metal, exactly
            ' as in LstProName_KeyDown.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            For i As Integer = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(i).Checked = True Then
                                    If Trim(strfilter) <> "" Then
                                        strfilter = strfilter & ","
                                    End If
                                    strfilter = strfilter & "'" & Replace(Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            If Trim(strfilter) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            Else
                                strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(strfilter) & "))))) "
                            End If
                        End If
                    Else
                        For i As Integer = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(i).Checked = True Then
                                If Trim(strfilter) <> "" Then
                                    strfilter = strfilter & ","
                                End If
                                strfilter = strfilter & "'" & Replace(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(strfilter) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        Else
                            strfilter = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(strfilter) & ")) "
                        End If
                    End If
                Else
                    For i As Integer = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(i).Checked = True Then
                            If Trim(strfilter) <> "" Then
                                strfilter = strfilter & ","
                            End If
                            strfilter = strfilter & "'" & Replace(Trim(Mid(LstProductGroup.Items(i).Text, InStr(Trim(LstProductGroup.Items(i).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(strfilter) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    Else
                        strfilter = " and isnull(P.ProductGroupCode,0) in(" & Trim(strfilter) & ") "
                    End If
                End If
            Else
                For i As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(i).Checked = True Then
                        If Trim(strfilter) <> "" Then
                            strfilter = strfilter & ","
                        End If
                        strfilter = strfilter & Val(Trim(Mid(LstProName.Items(i).Text, InStr(Trim(LstProName.Items(i).Text), "`") + 1)))
                    End If
                Next
                If Trim(strfilter) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                Else
                    strfilter = " and isnull(P.Procode,0) in(" & Trim(strfilter) & ") "
                End If
            End If
            str = str & strfilter
            strfilter = ""
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & str & ProductfilterP
            StrStr = StrStr & " order by SubProName"
            ' Focus stays in this list after F1, so the user can pick from the refreshed rows at
            ' once.
            LstSubProName = FillListView(LstSubProName, 220, StrStr, MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Collapses the product list to one row height with a 220-wide column, and calls BackColorSk
    ''' with 0 where Enter handlers pass 1.
    ''' </summary>
    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        BackColorSk(sender, 0)
        LstProName.Height = 23
        LstProName.Columns(0).Width = 220
    End Sub

    ''' <summary>
    ''' Same collapse for the sub-product list, undoing the size set in LstSubProName_Enter.
    ''' </summary>
    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        BackColorSk(sender, 0)
        LstSubProName.Height = 23
        LstSubProName.Columns(0).Width = 220
    End Sub

    ''' <summary>
    ''' Like LstSubProName_Enter, and also sets the control width to 243 while the metal list has
    ''' focus.
    ''' </summary>
    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter
        BackColorSk(sender, 1)
        LstMetal.Height = 216
        LstMetal.Width = 243
        LstMetal.Columns(0).Width = 550
    End Sub


#End Region
#End Region
End Class
