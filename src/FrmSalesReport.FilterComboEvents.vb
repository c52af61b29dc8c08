' Drives keyboard movement through the sales report's filter combos. Enter and Leave tint
' whichever combo has focus. Pressing Enter in a combo loads the next combo's list from the
' current choices and moves focus on, and F1 reloads a combo's own list. A chosen item carries its
' code after a backtick; handlers cut that code out with Mid and join it into SQL text sent
' through MainCon. Because each list reads the text of earlier combos (metal, stock group,
' product), those should be chosen first for the narrowing to apply.
Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Query text used only by CboSubProName_KeyDown. The stock group and product handlers declare
    ''' a local StrStr that hides this field, so their text is not kept here.
    ''' </summary>
    Dim StrStr As String


#Region "KEYDOWN & ENTER EVENTS OF CONTROLS"
    ''' <summary>
    ''' Sets BackColor through late binding on Object, so any control with that property is
    ''' accepted. Pattern 1 gives aqua and any other value gives white. Enter handlers pass 1 and
    ''' Leave handlers pass 0.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Int32)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockGroup.KeyDown
        Dim StrStr As String
        ' Enter builds a product filter from the stock group, or from the metal when no stock
        ' group is set. It then fills the product combo and moves focus to CboTagType.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            StrStr = ""
            If Trim(CboStockGroup.Text) <> "" Then
                ' For text such as "Rings`12", InStr finds the backtick, Mid takes what follows
                ' and Val gives 12. If the text has no backtick, no filter is added and all active
                ' products are listed.
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then StrStr = StrStr + " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
            Else
                ' The metal filter is used only when the stock group is blank. The metal code is
                ' quoted with single quotes doubled, then narrowed through metal, stock type,
                ' active stock group and active product group.
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then StrStr = StrStr + " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                End If
            End If
            ' StrStr starts with " and", so it joins straight after the active condition. An empty
            ' StrStr leaves the product list unfiltered.
            CboProName = FillComboBox1(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & StrStr & " order by Name", MainCon, "ALL", 1)
            CboTagType.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 reloads stock groups, limited to the chosen metal's stock types unless the metal
            ' is blank or ALL.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                CboStockGroup = FillComboBox1(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "ALL", 1)
            Else
                CboStockGroup = FillComboBox1(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            CboStockGroup.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' For the listed company codes, F1 offers only the branches in the MULTYBRANCHCODE
            ' parameter. For example, a parameter of "3,5" gives in(3,5). When the parameter is
            ' blank, only the default branch is offered.
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                ' Any other company code sees every active branch.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.D1 And e.Modifiers = Windows.Forms.Keys.Alt Or e.KeyCode = Windows.Forms.Keys.NumPad1 And e.Modifiers = Windows.Forms.Keys.Alt Then
            ' This list omits SRR18, which falls through to the head-office check below. Here the
            ' default branch is appended to the parameter list: a parameter of "3,5" with default
            ' 2 gives in(3,5,2).
            If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "")
            Else
                ' A non-head-office user sees only the branch whose compcode equals the current
                ' company code.
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        End If
    End Sub
    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        Dim StrStr As String
        ' Enter fills sub-products from the narrowest level chosen. A product limits them to that
        ' product code. With no product, the stock group is used, and with neither, the metal.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            StrStr = ""
            If Trim(CboProName.Text) <> "" Then
                If InStr(Trim(CboProName.Text), "`") > 0 Then StrStr = StrStr + " and ProCode in(Select Procode from Product where isnull(Active,'')<>'N' and ProCode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ") "
            Else
                If Trim(CboStockGroup.Text) <> "" Then
                    ' Sub-products are matched by ProCode, so the stock group is turned into its
                    ' products' codes through their product groups.
                    If InStr(Trim(CboStockGroup.Text), "`") > 0 Then StrStr = StrStr + " and ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ")) "
                Else
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        ' Here the metal is compared with Product.Metal directly, unlike the
                        ' stock-type chain used when filling products.
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then StrStr = StrStr + " and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
            End If
            CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' " & StrStr & " order by SubProName", MainCon, "ALL", 1)
            CboSubProName.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 rebuilds the product list with the same stock group or metal logic as
            ' CboStockGroup's Enter, but leaves focus where it is.
            StrStr = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then StrStr = StrStr + " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then StrStr = StrStr + " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                End If
            End If
            CboProName = FillComboBox1(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & StrStr & " order by Name", MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Sizes are joined to their product so that only active sizes of active products
            ' appear. Filters below are added to this base text.
            StrStr = "select SizeName Name,sizeCode Code from SizeMaster S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' Each filter is added only when its combo is neither blank nor ALL, so metal, stock
            ' group and product can all apply together rather than one replacing another.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr = StrStr + " and isnull(P.Metal,'')='" + Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") + "' "
            ' With no backtick, InStr gives 0, so Mid returns the whole text and Val reads any
            ' leading digits, giving 0 for a plain name. The stock group code is compared with
            ' P.PCounter.
            If Trim(CboStockGroup.Text) <> "" And Trim(CboStockGroup.Text) <> "ALL" Then StrStr = StrStr + " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr = StrStr + " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            ' The ORDER BY is added last because every optional filter must come before it.
            StrStr = StrStr & " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 reloads sub-products with the same fallback order as CboProName's Enter: product,
            ' then stock group, then metal. Focus stays on this combo.
            StrStr = ""
            If Trim(CboProName.Text) <> "" Then
                If InStr(Trim(CboProName.Text), "`") > 0 Then StrStr = StrStr + " and ProCode in(Select Procode from Product where isnull(Active,'')<>'N' and ProCode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ") "
            Else
                If Trim(CboStockGroup.Text) <> "" Then
                    If InStr(Trim(CboStockGroup.Text), "`") > 0 Then StrStr = StrStr + " and ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ")) "
                Else
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then StrStr = StrStr + " and Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                    End If
                End If
            End If
            CboSubProName = FillComboBox1(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' " & StrStr & " order by SubProName", MainCon, "ALL", 1)
            CboSubProName.Focus()
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        ' Enter moves on to the designer combo; the size choice itself needs no list to be loaded.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            CboDesigner.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Leave handlers reset the combo to white, undoing the aqua set on Enter.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub
#End Region
End Class
