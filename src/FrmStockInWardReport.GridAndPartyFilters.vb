' Handles keyboard navigation and filter-list loading for the stock inward report's entry
' controls. The Enter key moves focus along a fixed chain: tag number, transport, LR date, LR
' number, then party or from-date. F1 reloads a combo's list from SQL built from the current
' selections, and the text after a combo's first backtick is read as the record code. The metal,
' stock group, product group and product combos cascade: Enter in one loads the next, filtered by
' the most specific selection made so far, and moves focus to it. Entry controls call BackColorSk
' with 1 when entered and 0 when left, and several set hints in LblHelp.
Partial Public Class FrmStockInWardReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below bind to them; the KeyDown handlers reassign
    ''' some of these from fill calls, and with WithEvents the handlers attach to whatever control
    ''' is assigned.
    ''' </summary>
    Friend WithEvents CboTransport As System.Windows.Forms.ComboBox
    Friend WithEvents DtpLRDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtLRNO As System.Windows.Forms.TextBox
    Friend WithEvents CboStockGroup As System.Windows.Forms.ComboBox
    Friend WithEvents CboProductGroup As System.Windows.Forms.ComboBox

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Setting Handled on every keypress stops typed characters from reaching the grid, so it
        ' can only be navigated.
        e.Handled = True
    End Sub

    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Details()
    End Sub

    Private Sub Details()

    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged


    End Sub


    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        ' The 1 here and the 0 in the Leave handler bracket the time the control has focus, the
        ' same pairing used by the other Enter/Leave handlers in this file.
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE TAGNO"
    End Sub

    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        ' Enter moves on to the transport combo, the next step of the tag/transport/LR entry
        ' chain.
        If e.KeyCode = Keys.Enter Then
            CboTransport.Focus()
        End If
    End Sub

    Private Sub TxtTagNo_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged


    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        ' The hint names F1 and F4; F1 is handled in CmbParty_KeyDown, and F4 is the standard
        ' combo key that opens or closes the list.
        LblHelp.Text = "[F4] EXPAND/SHRINK  [F1] REFRESH "
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        ' Enter skips to the from-date, F1 reloads a branch list restricted by company code, and
        ' F3 loads every active branch with no restriction.
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Company code is trimmed and upper-cased before comparing, so case and surrounding
            ' spaces do not matter. Codes SRR95, SRR96, SRR97, SRR99, SRRAA, SRR09, SRR13, SRR14
            ' and SRR18 limit the list to branch codes 5, 6 and 8. SRR15, SRR16, SRR17, SRR19 and
            ' SRR20 limit it to 2 and 3, and any other code gets no branch-code limit.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Then
                ' Each variant drops inactive branches and the branch code held in the
                ' DEFAULTBRANCHCODE parameter. Val turns a non-numeric parameter into 0, giving
                ' not in(0), and the result replaces CmbParty.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR13" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR14" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(5,6,8) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR15" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR16" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR17" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR19" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            ElseIf UCase(Trim(compcode)) = "SRR20" Then
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") and branchcode in(2,3) order by Branch", MainCon, "", 0)
            Else
                ' Fallback for unlisted company codes: still excludes inactive branches and the
                ' default branch, but with no branch-code list.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by Branch", MainCon, "", 0)
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            ' Unlike F1, this query neither excludes the default branch nor returns the constant
            ' Rno column.
            CmbParty = FillComboBox1(CmbParty, "Select Branch Name,CompCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Branch", MainCon, "", 0)
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub

    Private Sub CboDepartment_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboDepartment_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub CboDivision_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLRNO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNO.KeyDown
        ' The LR number closes the transport sub-chain. With a tag number entered, focus goes on
        ' to the from-date; otherwise it returns to the party combo, whose own Enter then leads to
        ' the from-date.
        If e.KeyCode = Keys.Enter Then
            If Trim(TxtTagNo.Text) <> "" Then
                DtpFrDate.Focus()
            Else
                CmbParty.Focus()
            End If
        End If
    End Sub

    Private Sub CboTransport_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLRDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Transporters are account heads in the transaction database (TranCon) joined to
            ' customers in MAINDB with category TRANSPORT. Rows flagged de = 'Y' on either side
            ' are left out, and the list is sorted by customer name.
            CboTransport = FillComboBox1(CboTransport, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.category,'')='TRANSPORT' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "ALL", 1)
            ' Shows the first list entry after a reload; the count check avoids indexing an empty
            ' list.
            If CboTransport.Items.Count > 0 Then CboTransport.Text = CboTransport.Items(0)
        End If
    End Sub

    Private Sub CboTransport_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTransport.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtLRNO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtLRNO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLRNO.Leave

        BackColorSk(sender, 0)

    End Sub
    Private Sub DtpLRDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLRDate.KeyDown
        ' Enter moves from the LR date on to the LR number.
        If e.KeyCode = Keys.Enter Then TxtLRNO.Focus()
    End Sub
    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter loads stock groups for the chosen metal, or all active ones when the metal is
        ' blank or ALL, then moves to the stock group combo. F1 reloads the metal list.
        If (e.KeyCode = Keys.Enter) Then
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' The metal code is the text after the first backtick, e.g. "ABC`G1" gives G1.
                ' With no backtick InStr returns 0, so Mid starts at 1 and the whole text is used
                ' as the code. Single quotes are doubled because the code sits inside a SQL string
                ' literal.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")

            End If
            CboStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Reloads the metal list; the "ALL" argument matches the ALL value that the cascade
            ' treats as no metal filter.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockGroup.KeyDown
        ' Builds SqlStr from the most specific selection. A stock group wins; without one, a
        ' specific metal limits product groups to stock groups of that metal's stock types. With
        ' no backtick in the chosen text, no filter is added.
        If e.KeyCode = Keys.Enter Then
            Dim SqlStr As String = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    ' Text after the backtick is read as a number: "XYZ`7" adds " and
                    ' StockGroupCode=7 ". Val gives 0 when the text after the backtick is not
                    ' numeric.
                    SqlStr += " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        ' Unlike the metal Enter query, this one checks for a backtick and uses
                        ' top 1 when looking up the metal's internal code.
                        SqlStr += " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                    End If
                End If
            End If
            ' SqlStr is either empty or starts with " and ", so it can be appended after the
            ' active filter; the order-by uses the Name alias.
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & SqlStr & " order by Name", MainCon, "")
            CboProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Same stock group query as the metal Enter path, so F1 here rebuilds this list from
            ' the current metal.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")
            End If
        End If
    End Sub

    Private Sub CboStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        ' Filters products by the product group if one is chosen, else by the stock group, else by
        ' the metal. Only the first level with text applies, and a level without a backtick adds
        ' no filter.
        If e.KeyCode = Keys.Enter Then
            Dim SqlStr As String = ""
            If Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    SqlStr += " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(CboStockGroup.Text) <> "" Then
                    If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                        ' Product groups are looked up in MAINDB's ProductGroup for the chosen
                        ' stock group code, parsed from the text after the backtick.
                        SqlStr += " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                    End If
                Else
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            ' Longest chain: metal code to Metal_Code (top 1), then stock types,
                            ' then active stock groups, then active product groups, which then
                            ' restrict products.
                            SqlStr += " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                        End If
                    End If
                End If
            End If
            ' Products are loaded with whatever filter was built, and focus moves on to the
            ' product combo, the end of the cascade.
            CboProName = FillComboBox(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & SqlStr & " order by Name", MainCon, "")
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds this combo's own list from the stock group or metal selection, using the
            ' same rules as the stock group Enter path.
            Dim SqlStr As String = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    SqlStr += " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        SqlStr += " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                    End If
                End If
            End If
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & SqlStr & " order by Name", MainCon, "")
            ' Sending F4 opens the reloaded combo's drop-down straight away, since F4 toggles a
            ' combo box's list.
            SendKeys.Send("{F4}")

        End If
    End Sub

    Private Sub CboProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
