' Handles keyboard navigation and focus highlighting for the report form's option controls, and
' builds the cascading product filters. Most Enter handlers pass focus to the next control,
' usually CmdView. Every focus change calls BackColorSk with a code: 1 on Enter, and 2 or 0 on
' Leave. The product name list reads the checked rows of LstMetal, LstStockGroup and
' LstProductGroup to build an SQL IN clause, which reloads either LstSubProName or LstProName. The
' PC details checkbox asks for a password through the shared FrmMsgBox dialog, passing values in
' and out through the shared Msg* variables.
Imports System.Data.SqlClient

Partial Public Class FrmTagedReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pressing Enter on the age date picker moves input on to TxtAge, so the user can keep typing
    ''' without the mouse.
    ''' </summary>
    Private Sub DtpAgeAnalize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpAgeAnalize.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtAge.Focus()
        End If
    End Sub

    Private Sub DtpAgeAnalize_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpAgeAnalize.ValueChanged

    End Sub

    ''' <summary>
    ''' Enter handlers pass 1 to BackColorSk, and the matching Leave handlers pass 2, so a control's
    ''' look changes while it has focus.
    ''' </summary>
    Private Sub ChkDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter moves on to ChkSummary. ChkSummary has a Leave handler here, but its Enter highlight
    ''' is not set in this file.
    ''' </summary>
    Private Sub ChkDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDesigner.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If
    End Sub

    Private Sub ChkDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub Chksummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.CheckedChanged

    End Sub

    Private Sub RadioAllTag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on any tag or HUID radio button goes straight to CmdView and skips the other option
    ''' groups.
    ''' </summary>
    Private Sub RadioAllTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllTag.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()

        End If
    End Sub

    Private Sub RadioAllTag_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioNonTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioNonTaged.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub RadioNonTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioTaged.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub RadioTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioHUIDAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUIDAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUIDAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()

        End If
    End Sub


    Private Sub RadioHUIDAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()

        End If
    End Sub

    Private Sub RadioHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioWOHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioWOHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOHUID.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()

        End If
    End Sub

    Private Sub RadioWOHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CmdView. F1 refills the branch list from the database.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' IIf evaluates both query strings, so SKPARAMCONTROL is read three times whatever the
            ' result. If DEFAULTBRANCHCODE gives 0 through Val (including non-numeric text),
            ' active branches are listed by name. Otherwise a union tags the default branch Rno 1
            ' and all other branches Rno 2, and orders by rno. For example, a value of 5 puts
            ' branch 5 at the top of the list.
            CboBranch = conset.FillListView(CboBranch, 550, Iif(Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(conset.SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), conset.MainCon, "")
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other controls here, leaving the branch combo passes 0 to BackColorSk, not 2.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtToTagNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToTagNo.TextChanged

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Only checking the box asks for a password; unchecking it goes through with no prompt.
    ''' </summary>
    Private Sub ChkPCDetails_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPCDetails.CheckedChanged
        If ChkPCDetails.Checked = True Then
            ' FrmMsgBox is set up through the shared MsgMessage, MsgTitle and MsgShow variables,
            ' and it returns the typed text in MsgReturn.
            MsgMessage = "Enter the Password"
            MsgTitle = "J.Doe"
            ' The password mask is set just before the modal dialog and cleared after it. Clearing
            ' it means the next use of the shared dialog shows plain text.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' The comparison ignores case and trims the typed text, but not the stored
            ' TAGPCDETAILSPASSWORD value. On a mismatch the box is unchecked again; that fires
            ' this handler a second time, which does nothing because Checked is now False.
            If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("TAGPCDETAILSPASSWORD", "PARAMTEXT")) Then
                ChkPCDetails.Checked = False
                MsgBox("Invalid Password")
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' On entry the product list grows to 216 high and its first column widens to 550, so long
    ''' names are readable.
    ''' </summary>
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        BackColorSk(sender, 1)
        LstProName.Height = 216
        LstProName.Columns(0).Width = 550
    End Sub

    ''' <summary>
    ''' Enter builds a filter and loads sub-products. Ctrl+A checks every row and Ctrl+R unchecks
    ''' every row. F1 reloads the product list itself from the metal, stock group and product group
    ''' choices.
    ''' </summary>
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        Dim i As Integer
        Dim j As Integer
        Dim M As Integer
        Dim metalstr As String
        Dim productgroupstr As String
        If e.KeyCode = Keys.Enter Then
            metalstr = ""
            productgroupstr = ""
            ' Each list gets an "ALL" row at index 0 if it is empty, and that row is checked when
            ' nothing else is. This makes sure Items(0) exists for the tests that follow.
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
            ' The most specific list whose ALL row is unchecked sets the filter, in this order:
            ' product names, then product group, then stock group, then metal. If all four ALL
            ' rows are checked, no filter is added.
            If LstProName.Items(0).Checked = True Then
                If LstProductGroup.Items(0).Checked = True Then
                    If LstStockGroup.Items(0).Checked = True Then
                        If LstMetal.Items(0).Checked = True Then
                        Else
                            ' The loop starts at 1 to skip the ALL row. Each row's code is the
                            ' text after its first backtick, quoted, with single quotes doubled.
                            ' For example, "GOLD`G1" gives InStr 5 and Mid from 6, which yields
                            ' 'G1'. A row with no backtick gives InStr 0, so the whole text is
                            ' used.
                            For j = 1 To LstMetal.Items.Count - 1
                                If LstMetal.Items(j).Checked = True Then
                                    ' productgroupstr first gathers the comma-separated code list,
                                    ' then is replaced by the finished clause built from it.
                                    If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                                    productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstMetal.Items(j).Text, InStr(Trim(LstMetal.Items(j).Text), "`") + 1)), "'", "''") & "'"
                                End If
                            Next
                            ' This stops before a query is built with an empty IN list.
                            If Trim(productgroupstr) = "" Then
                                MsgBox("Please Select Any Metal")
                                Exit Sub
                            End If

                            ' Metal codes are turned into product groups through Metal, StockType,
                            ' StockGroup and ProductGroup, each limited to active rows.
                            ' ProductGroup is qualified with the MAINDB database name.
                            productgroupstr = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(productgroupstr) & "))))) "
                        End If
                    Else
                        For j = 1 To LstStockGroup.Items.Count - 1
                            If LstStockGroup.Items(j).Checked = True Then
                                If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                                productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstStockGroup.Items(j).Text, InStr(Trim(LstStockGroup.Items(j).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(productgroupstr) = "" Then
                            MsgBox("Please Select Any Stock Group")
                            Exit Sub
                        End If
                        ' Stock group codes are mapped to their product groups. This path does not
                        ' filter ProductGroup on Active.
                        productgroupstr = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(productgroupstr) & ")) "
                    End If
                Else
                    For j = 1 To LstProductGroup.Items.Count - 1
                        If LstProductGroup.Items(j).Checked = True Then
                            If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                            productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstProductGroup.Items(j).Text, InStr(Trim(LstProductGroup.Items(j).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(productgroupstr) = "" Then
                        MsgBox("Please Select Any Product Group")
                        Exit Sub
                    End If
                    ' Checked product group codes filter the products directly.
                    productgroupstr = " and isnull(P.ProductGroupCode,0) in(" & Trim(productgroupstr) & ") "
                End If
            Else
                ' Product codes go through Val and are not quoted, so the IN list is numeric. A
                ' code that is not a number becomes 0.
                For j = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(j).Checked = True Then
                        If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                        productgroupstr = productgroupstr & Val(Trim(Mid(LstProName.Items(j).Text, InStr(Trim(LstProName.Items(j).Text), "`") + 1)))
                    End If
                Next
                If Trim(productgroupstr) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                ' The filter here is on P.Procode, not on the product group.
                productgroupstr = " and isnull(P.Procode,0) in(" & Trim(productgroupstr) & ") "
            End If
            ' metalstr is still empty at this point, so it simply takes the built clause.
            metalstr = metalstr & productgroupstr
            productgroupstr = ""
            ' StrStr and ProductfilterP are form-level values set elsewhere. ProductfilterP is
            ' added after the selection clause. Sub-products are joined to their product so that
            ' the P. filters apply, and inactive rows on either side are left out.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' " & metalstr & ProductfilterP & " order by SubProName"
            ' FillListView's result is assigned back to LstSubProName. Focus then moves there so
            ' the user can go on choosing.
            LstSubProName = conset.FillListView(LstSubProName, 220, StrStr, conset.MainCon, "ALL")
            LstSubProName.Focus()
        End If

        ' This is a separate If from the Enter block. Ctrl+A and Ctrl+R change every row,
        ' including the ALL row at index 0.
        If e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            For i = 0 To LstProName.Items.Count - 1
                LstProName.Items(i).Checked = True
            Next
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            For i = 0 To LstProName.Items.Count - 1
                LstProName.Items(i).Checked = False
            Next
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 repeats the metal, stock group and product group order of choice, but without
            ' LstProName, because this list is the one being reloaded.
            metalstr = ""
            productgroupstr = ""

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
            If LstProductGroup.Items(0).Checked = True Then
                If LstStockGroup.Items(0).Checked = True Then
                    If LstMetal.Items(0).Checked = True Then
                    Else
                        ' The M loop reads the same backtick-separated codes as the Enter branch
                        ' and skips the ALL row at index 0.
                        For M = 1 To LstMetal.Items.Count - 1
                            If LstMetal.Items(M).Checked = True Then
                                If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                                productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstMetal.Items(M).Text, InStr(Trim(LstMetal.Items(M).Text), "`") + 1)), "'", "''") & "'"
                            End If
                        Next
                        If Trim(productgroupstr) = "" Then
                            MsgBox("Please Select Any Metal")
                            Exit Sub
                        End If
                        productgroupstr = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup with (nolock) where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(productgroupstr) & "))))) "
                    End If
                Else
                    For M = 1 To LstStockGroup.Items.Count - 1
                        If LstStockGroup.Items(M).Checked = True Then
                            If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                            productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstStockGroup.Items(M).Text, InStr(Trim(LstStockGroup.Items(M).Text), "`") + 1)), "'", "''") & "'"
                        End If
                    Next
                    If Trim(productgroupstr) = "" Then
                        MsgBox("Please Select Any Stock Group")
                        Exit Sub
                    End If
                    ' Stock group path for F1. It matches the Enter branch and has no Active
                    ' filter on ProductGroup.
                    productgroupstr = " and isnull(P.ProductGroupCode,0) in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup with (nolock) where StockGroupCode in(" & Trim(productgroupstr) & ")) "
                End If
            Else
                For M = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(M).Checked = True Then
                        If Trim(productgroupstr) <> "" Then productgroupstr = productgroupstr & ","
                        productgroupstr = productgroupstr & "'" & Replace(Trim(Mid(LstProductGroup.Items(M).Text, InStr(Trim(LstProductGroup.Items(M).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(productgroupstr) = "" Then
                    MsgBox("Please Select Any Product Group")
                    Exit Sub
                End If
                ' Product group codes are quoted strings here, as in the Enter branch.
                productgroupstr = " and isnull(P.ProductGroupCode,0) in(" & Trim(productgroupstr) & ") "
            End If
            ' Productfilter is added here instead of ProductfilterP, because the query reads
            ' Product P on its own, with no sub-product join.
            metalstr = metalstr & productgroupstr & Productfilter
            productgroupstr = ""
            ' The product list is rebuilt in name order from the combined filter, and the result
            ' is assigned back to LstProName.
            LstProName = conset.FillListView(LstProName, 220, "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' " & metalstr & " order by Name", conset.MainCon, "ALL")
        End If

    End Sub

    ''' <summary>
    ''' Like the product list, the sub-product list is enlarged on entry so long names are visible.
    ''' </summary>
    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
        LstSubProName.Height = 216
        LstSubProName.Columns(0).Width = 550
    End Sub

End Class
