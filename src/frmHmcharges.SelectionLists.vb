' Runs a keyboard-driven filter chain over checked lists, where each list item's text holds a
' display name and a code separated by a backtick. Pressing Enter in a list turns its checked
' items into SQL IN-clause fragments, fills a summary ListView, and then either loads and focuses
' the next list or, when that list has at most one real entry, checks its ALL entry and runs its
' KeyDown handler directly. F1 reloads a list from the database through conset. The chains run
' metal to stock group, sub-product to size, and branch to tag type. They share the form fields
' procode, MetalFilter and chk, which the handlers overwrite.
Imports BL
Imports System.Data.SqlClient
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

#Region "Code For LISTVIEW validation"
    Private Sub ChkMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter works like a tab key here, moving focus to ChkStock.
    ''' </summary>
    Private Sub ChkMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMaster.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkStock.Focus()
        End If
    End Sub

    Private Sub ChkMaster_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMaster.Leave
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' Selection changes on these lists run no code; the handlers below read checked items only on
    ''' Enter or Leave.
    ''' </summary>
    Private Sub LstTagType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.SelectedIndexChanged, LstSize.SelectedIndexChanged

    End Sub

    Private Sub LstBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.SelectedIndexChanged

    End Sub

    Private Sub LstStockGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.SelectedIndexChanged

    End Sub

    Private Sub LstSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub



    ''' <summary>
    ''' Enter builds the sub-product, product and branch filters, passes them to FillDatas, and then
    ''' loads the size list. F1 instead reloads the sub-product list for the checked products.
    ''' </summary>
    Private Sub LstSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProduct.KeyDown
        Dim SQ As String
        ' procode is cleared first, so both the Enter and F1 paths rebuild it only from the
        ' current product checks.
        procode = ""
        Dim Sizefilter As String = ""
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer = 0
            Dim lvs As ListView
            lvs = ListSubProduct
            lvs.Clear()
            lvs.Items.Clear()
            lvs.Columns.Add("SubProduct", 500)
            ' Item 0 is the ALL entry. When it is checked, the summary shows only ALL and
            ' Sizefilter stays empty.
            If LstSubProduct.Items(0).Checked = True Then
                lvs.Items.Add("ALL")
            Else
                For I = 1 To LstSubProduct.Items.Count - 1
                    If LstSubProduct.Items(I).Checked = True Then
                        ' The name is the text before the backtick. For example, with "RING`5",
                        ' InStr gives 5, so Mid(text,1,4) yields "RING".
                        lvs.Items.Add(Mid(Trim(LstSubProduct.Items(I).SubItems(0).Text), 1, InStr(Trim(LstSubProduct.Items(I).SubItems(0).Text), "`") - 1))
                        If Trim(Sizefilter) <> "" Then Sizefilter += ","
                        ' Despite its name, Sizefilter collects sub-product codes. For "RING`5",
                        ' Val of the text after the backtick adds 5, giving "5" or ",5" in the
                        ' comma list.
                        Sizefilter = Sizefilter & Val(Trim(Mid(LstSubProduct.Items(I).SubItems(0).Text, InStr(Trim(LstSubProduct.Items(I).SubItems(0).Text), "`") + 1)))
                    End If
                Next
            End If
            lvs = Nothing
            procode = ""
            With LstProduct
                For I = 0 To .Items.Count - 1
                    ' If item 0 (ALL) is checked, every item passes. The ALL entry itself is then
                    ' skipped by its text, so procode lists every product code.
                    If .GetItemChecked(I) Or .GetItemChecked(0) = True Then
                        chk = True
                        If UCase(Trim(.Items(I))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode += ","
                            procode &= Val(Trim(Mid(.Items(I), InStr(Trim(.Items(I)), "`") + 1)))
                        End If
                    End If
                Next
            End With
            ' With ALL checked, the sub-codes come from a subquery on procode. If neither ALL nor
            ' any sub-product is checked, SQ is never assigned, and only the branch clause
            ' follows.
            If LstSubProduct.Items(0).Checked = True Then
                SQ = " and subcode in(Select subcode from SubProduct with (nolock) where procode in(" & Trim(procode) & ")) "
            Else
                If Trim(Sizefilter) <> "" Then
                    SQ = " and d.subcode in(" & Trim(Sizefilter) & ") "
                End If
            End If
            Dim Branch As String = ""
            With LstBranch
                ' The loop starts at 1, past the ALL entry. Checking item 0 includes every branch
                ' code, the same way the product loop does.
                For I = 1 To .Items.Count - 1
                    If .Items(0).Checked = True Or .Items(I).Checked = True Then
                        chk = True
                        If UCase(Trim(.Items(I).Text)) <> "ALL" Then
                            If Trim(Branch) <> "" Then Branch += ","
                            Branch &= Val(Trim(Mid(.Items(I).Text, InStr(Trim(.Items(I).Text), "`") + 1)))
                        End If
                    End If
                Next
            End With

            ' For example, branches with codes 3 and 7 give " and isnull(d.Branch,0) in(3,7) ".
            If Trim(Branch) <> "" Then Branch = " and isnull(d.Branch,0) in(" & Trim(Branch) & ") "
            SQ += Branch
            ' FillDatas receives ProductfilterD followed by the sub-product and branch clauses
            ' built above.
            FillDatas(ProductfilterD & " " & SQ)
            ' With ChkSize checked, the size list offers only the NONE size, along with the ALL
            ' entry that FillCheckedListBox is given.
            If ChkSize.Checked = True Then
                LstSize = conset.FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE' order by SizeName", conset.MainCon, "ALL")
            Else
                ' Sizes linked to any checked product load, plus the NONE size. With no product
                ' code, 0 is used.
                LstSize = conset.FillCheckedListBox(LstSize, "select SizeName Name,SizeCode Code from SizeMaster with (nolock) where isnull(active,'')<>'N' and isnull(SizeCode,0) in(Select SizeCode from LinkSize with (nolock) where isnull(Active,'')<>'N' and Isnull(SizeCode,0)>0 and ProCode in(" & IIf(Trim(procode) = "", "0", Trim(procode)) & ") union Select SizeCode from SizeMaster with (nolock) where isnull(Active,'')<>'N' and Isnull(SizeName,'')='NONE') order by SizeName", conset.MainCon, "ALL")
            End If

            ' Two items means ALL plus at most one size. ALL is then checked automatically and the
            ' size step runs with the same key event, so the user skips a list with no real
            ' choice.
            If LstSize.Items.Count <= 2 Then
                LstSize.SetItemCheckState(0, CheckState.Checked)
                LstSize_KeyDown(LstSize, e)
            Else
                LstSize.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' This uses the same product scan as the Enter path.
            With LstProduct
                For I As Integer = 0 To .Items.Count - 1
                    If .GetItemChecked(I) Or .GetItemChecked(0) = True Then
                        chk = True
                        If UCase(Trim(.Items(I))) <> "ALL" Then
                            If Trim(procode) <> "" Then procode += ","
                            procode &= Val(Trim(Mid(.Items(I), InStr(Trim(.Items(I)), "`") + 1)))
                        End If
                    End If
                Next
            End With
            ' Both branches ask for the same columns and conditions, in a different order, with
            ' ALL as the default entry.
            If LstProduct.GetSelected(0) = True Then
                LstSubProduct = conset.FillListViewMulty(LstSubProduct, 415, "select SubProName Name,SubCode Code,ProCode Code1 from subProduct with (nolock) where isnull(active,'')<>'N' and Procode in(" & Trim(procode) & ") " & Productfilter & " order by SubProName", conset.MainCon, "ALL", "0", 0)
            Else
                LstSubProduct = conset.FillListViewMulty(LstSubProduct, 415, "select SubProName Name,SubCode Code,ProCode Code1 from subProduct with (nolock) where Procode in(" & Trim(procode) & ") " & Productfilter & " and isnull(active,'')<>'N' order by SubProName", conset.MainCon, "ALL", "0", 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The color is reset, and if nothing is checked, ALL is checked, so a later Enter always has
    ''' at least one selection to read.
    ''' </summary>
    Private Sub LstSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProduct.Leave
        BackColorSk(sender, 0)
        If LstSubProduct.Items.Count <= 0 Then Exit Sub
        chk = False
        With LstSubProduct
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then chk = True : Exit For
            Next
            If chk = False Then .Items(0).Checked = True
        End With
    End Sub

    Private Sub LstBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter fills the ListBranch summary and moves on to the tag type list. F1 loads the branch
    ''' list.
    ''' </summary>
    Private Sub LstBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer = 0
            Dim lvs As ListView
            lvs = ListBranch
            lvs.Clear()
            lvs.Items.Clear()
            lvs.Columns.Add("Branch", 500)
            If LstBranch.Items(0).Checked = True Then
                lvs.Items.Add("ALL")
            Else
                For I = 1 To LstBranch.Items.Count - 1
                    If LstBranch.Items(I).Checked = True Then
                        ' As with sub-products, only the text before the backtick goes into the
                        ' summary.
                        lvs.Items.Add(Mid(Trim("" & LstBranch.Items(I).SubItems(0).Text & ""), 1, InStr(Trim(LstBranch.Items(I).SubItems(0).Text), "`") - 1))
                    End If
                Next
            End If
            lvs = Nothing
            ' The tag type list is skipped the same way as sizes: with only ALL and one entry, ALL
            ' is checked and its KeyDown handler runs at once.
            If LstTagType.Items.Count <= 2 Then
                LstTagType.SetItemCheckState(0, CheckState.Checked)
                LstTagType_KeyDown(LstTagType, e)
            Else
                LstTagType.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' Code1 is "[ServerName].CompCode" when both values are non-empty, and an empty string
            ' otherwise. The default entry is "ALL BRANCH".
            LstBranch = conset.FillListViewMulty(LstBranch, 415, "select Branch Name,BranchCode Code,(case when isnull(ServerName,'') not in('') and isnull(CompCode,'') not in('') then '[' + isnull(SerVerName,'') + '].' + isnull(CompCode,'') else '' end)  Code1 from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", conset.MainCon, "ALL BRANCH", "0", 0)
        End If
    End Sub

    ''' <summary>
    ''' If no branch is left checked, the ALL BRANCH entry is checked when focus leaves.
    ''' </summary>
    Private Sub LstBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstBranch.Leave
        BackColorSk(sender, 0)
        chk = False
        With LstBranch
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).Checked = True Then chk = True : Exit For
            Next
            If chk = False Then .Items(0).Checked = True
        End With
    End Sub


    Private Sub LstMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Enter, LstProduct.Enter, LstSize.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' MetalFilter holds quoted codes such as 'G','S', because each code after the backtick is
    ''' wrapped in single quotes for the IN clause.
    ''' </summary>
    Private Sub LstMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            MetalFilter = ""
            With LstMetal
                ' With ALL checked, MetalFilter stays empty, and every active stock group loads
                ' below.
                If .Items(0).Checked = True Then
                Else
                    For i As Integer = 1 To .Items.Count - 1
                        If .Items(i).Checked = True Then
                            If Trim(MetalFilter) <> "" Then MetalFilter += ","
                            MetalFilter = MetalFilter & "'" & Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)) & "'"
                        End If
                    Next
                    ' If nothing is checked, the user is warned and the handler exits, so the
                    ' stock group list is neither reloaded nor focused.
                    If Trim(MetalFilter) = "" Then MsgBox("Please Select Any Metal") : Exit Sub
                End If
            End With
            ' Stock groups are narrowed through StockType to the Metal rows whose MetalCode is in
            ' the filter.
            If Trim(MetalFilter) <> "" Then
                LstStockGroup = conset.FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in" & _
                "(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & "))) order by StockGroup", conset.MainCon, "ALL")
            Else
                LstStockGroup = conset.FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by StockGroup", conset.MainCon, "ALL")
            End If
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            LstMetal = conset.FillListView(LstMetal, 550, "select MetalName Name,Metalcode Code from Metal with (nolock) where isnull(active,'')<>'N' order by Metalcode", conset.MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Adds one left-aligned column of the given width and, when DEFAULTNAME is not blank, a
    ''' trimmed default item. It returns the same ListView it was passed.
    ''' </summary>
    Private Function FillListViewO(ByVal ListView As ListView, ByVal StrWidth As Integer, ByVal STRSTR As String, ByVal STRDATA As SqlConnection, ByVal DEFAULTNAME As String) As ListView
        Dim I As Integer = 0
        Dim oReader As SqlDataReader, j As Integer
        With ListView
            I = 0 : j = 0
            .Columns.Add("", StrWidth, HorizontalAlignment.Left)
            If Trim(DEFAULTNAME) <> "" Then .Items.Add(Trim(DEFAULTNAME))
        End With
        Return ListView
    End Function

    ''' <summary>
    ''' Rebuilds MetalFilter the same way as the Enter path. Here the warning for an empty selection
    ''' does not stop focus from leaving.
    ''' </summary>
    Private Sub LstMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstMetal.Leave
        MetalFilter = ""
        With LstMetal
            If .Items(0).Checked = True Then
            Else
                For i As Integer = 1 To .Items.Count - 1
                    If .Items(i).Checked = True Then
                        If Trim(MetalFilter) <> "" Then MetalFilter += ","
                        MetalFilter = MetalFilter & "'" & Trim(Mid(.Items(i).Text, InStr(Trim(.Items(i).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(MetalFilter) = "" Then MsgBox("Please Select Any Metal")
            End If
        End With
        BackColorSk(sender, 0)
    End Sub

#End Region
    ''' <summary>
    ''' Text changes in the two weight boxes run no code.
    ''' </summary>
    Private Sub TxtFrWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrWt.TextChanged


    End Sub

    Private Sub TxtHMgm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMgm.TextChanged

    End Sub
End Class
