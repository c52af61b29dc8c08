' Drives the keyboard flow of the form's entry and filter controls and reloads their combo lists
' from the database. Enter moves focus along a fixed chain (tag number, transport, LR date, LR
' number, then party or from-date), and F1 or F3 refills the focused combo. Metal, stock group,
' product group and product form a cascade: each Enter builds a SQL condition from the nearest
' chosen level and fills the next combo, reading codes from the text after a backtick. Each
' control with an Enter handler calls BackColorSk with 1 there and with 0 in its Leave handler,
' and several Enter handlers put key hints in LblHelp.
Partial Public Class FrmWornOutInWard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marking every keypress as handled keeps typed characters from being passed on to the grid.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Each row or column move in the grid runs Details again.
    ''' </summary>
    Private Sub Msf_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.RowColChange
        Call Details()
    End Sub

    Private Sub Details()
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    ''' <summary>
    ''' BackColorSk is called with 1 on Enter and with 0 in the matching Leave handler; a control
    ''' added to this form should keep the same 1/0 pair.
    ''' </summary>
    Private Sub TxtTagNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "ENTER THE TAGNO"
    End Sub

    ''' <summary>
    ''' Enter starts the focus chain TxtTagNo → CboTransport → DtpLRDate → TxtLRNO.
    ''' </summary>
    Private Sub TxtTagNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTagNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTransport.Focus()
        End If
    End Sub

    Private Sub TxtTagNo_Leave1(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtTagNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTagNo.TextChanged
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F4] EXPAND/SHRINK  [F1] REFRESH "
    End Sub

    ''' <summary>
    ''' Enter moves on to the from-date picker, F1 reloads the branch list according to the company
    ''' code, and F3 reloads it with fewer filters.
    ''' </summary>
    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The trimmed, upper-cased company code decides which branch codes may appear. SRR95,
            ' SRR96, SRR97, SRR99, SRRAA, SRR09, SRR13, SRR14 and SRR18 limit the list to branches
            ' 5, 6 and 8. SRR15, SRR16, SRR17, SRR19 and SRR20 limit it to branches 2 and 3. Any
            ' other code falls through to the unrestricted query. Because of the Trim and UCase,
            ' "srr13 " matches SRR13.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Then
                ' Every variant leaves out the branch stored in the DEFAULTBRANCHCODE parameter;
                ' Val turns it into a number, so "4" gives "not in(4)" and a blank or non-numeric
                ' value gives "not in(0)". Rows whose active flag is 'N' are dropped, and isnull
                ' lets NULL count as active. The combo returned by FillComboBox1 replaces the
                ' field.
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
                ' For other company codes the active and default-branch filters still apply, but
                ' there is no branch-code restriction.
                CmbParty = FillComboBox1(CmbParty, "select Branch Name,CompCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by Branch", MainCon, "", 0)
            End If
        Else
            ' F3 lists all active branches with no company-code rule, does not exclude the default
            ' branch, and leaves out the constant Rno column.
            If e.KeyCode = Keys.F3 Then
                CmbParty = FillComboBox1(CmbParty, "Select Branch Name,CompCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' Order by Branch", MainCon, "", 0)
            End If
        End If

    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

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

    Private Sub CboDepartment_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDepartment.SelectedIndexChanged

    End Sub

    Private Sub CboDivision_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboDivision_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboDivision.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' After the LR number, focus goes back to the from-date when a tag number has been typed;
    ''' otherwise it goes to the party combo, whose Enter then leads to the from-date.
    ''' </summary>
    Private Sub TxtLRNO_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtLRNO.KeyDown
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

    ''' <summary>
    ''' Enter continues to the LR date picker, and F1 loads the transport list.
    ''' </summary>
    Private Sub CboTransport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboTransport.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpLRDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists customers from the MAINDB customer table whose category is TRANSPORT and that
            ' also have a row in AcHeadMaster on TranCon. Rows with de = 'Y' in either table are
            ' skipped, and the list is sorted by customer name. This query passes "ALL" and 1 to
            ' FillComboBox1, unlike the branch fills.
            CboTransport = FillComboBox1(CboTransport, "select B.CUSNAME Name,A.CusCode Code from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  AND ISNULL(B.category,'')='TRANSPORT' where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon, "ALL", 1)
            ' The first loaded item is shown as the current text; the count check avoids an index
            ' error when the query returns no rows.
            If CboTransport.Items.Count > 0 Then CboTransport.Text = CStr(CboTransport.Items(0))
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

    ''' <summary>
    ''' Closes the chain by moving from the LR date to the LR number.
    ''' </summary>
    Private Sub DtpLRDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpLRDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtLRNO.Focus()
        End If
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The metal code is the text after the first backtick. For "GOLD`G", InStr gives 5, so
            ' Mid starts at 6 and yields "G". Text with no backtick makes InStr return 0, so Mid
            ' starts at 1 and the whole text is used as the code. Single quotes are doubled so the
            ' value stays inside the SQL string literal. A blank entry or "ALL" skips the metal
            ' filter.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' Stock groups are tied to a metal only through StockType.Metal_Code, which is
                ' matched to the Metal row by its MetalCode.
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "")
            Else
                CboStockGroup = FillComboBox(CboStockGroup, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "")
            End If
            CboStockGroup.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metals and passes "ALL", the same text the cascade handlers treat as
            ' no metal filter.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")

        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The product-group condition comes from the most specific level available. A chosen stock
    ''' group takes precedence, and the metal is used only when the stock group text is blank.
    ''' </summary>
    Private Sub CboStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim MCondStr As String = ""
            If Trim(CboStockGroup.Text) <> "" Then
                ' "RINGS`12" gives Val("12") = 12 and adds " and StockGroupCode=12 ". Stock group
                ' text without a backtick adds no condition, even when a metal is chosen, so every
                ' active product group is listed.
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    MCondStr = MCondStr & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        ' Follows Metal → StockType → StockGroup, takes the top 1 Metal_Code for
                        ' the code, and leaves out inactive stock groups.
                        MCondStr = MCondStr & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                    End If
                End If
            End If
            ' MCondStr always begins with " and", so it appends to the active filter. When it is
            ' empty, every active product group is listed.
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & MCondStr & " order by Name", MainCon, "")
            CboProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' F1 rebuilds the stock group list with the same two queries as cboMetal's Enter
                ' handler, so a change to one should be made to both.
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

    ''' <summary>
    ''' Product filtering uses the product group if one is chosen, otherwise the stock group,
    ''' otherwise the metal. Each level counts only if its text has a backtick, and the metal also
    ''' must not be "ALL".
    ''' </summary>
    Private Sub CboProductGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProductGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim MCondStr As String = ""
            If Trim(CboProductGroup.Text) <> "" Then
                If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                    ' "BANGLES`7" adds " and ProductGroupCode=7 ".
                    MCondStr = MCondStr & " and ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(CboStockGroup.Text) <> "" Then
                    If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                        ' The subquery reads ProductGroup through the MAINDB prefix, while the
                        ' fill itself runs on MainCon.
                        MCondStr = MCondStr & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & ") "
                    End If
                Else
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        If InStr(Trim(cboMetal.Text), "`") > 0 Then
                            MCondStr = MCondStr & " and ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where isnull(Active,'')<>'N' and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                        End If
                    End If
                End If
            End If
            ' Products are filtered by the condition above, listed by name, and focus then moves
            ' to the product combo.
            CboProName = FillComboBox(CboProName, "select ProName Name,Procode Code from Product where isnull(active,'')<>'N' " & MCondStr & " order by Name", MainCon, "")
            CboProName.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the product group list with the same condition logic as CboStockGroup's
            ' Enter handler.
            Dim MCondStr As String = ""
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    MCondStr = MCondStr & " and StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & " "
                End If
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    If InStr(Trim(cboMetal.Text), "`") > 0 Then
                        MCondStr = MCondStr & " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code=(select top 1 Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                    End If
                End If
            End If
            CboProductGroup = FillComboBox(CboProductGroup, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & MCondStr & " order by Name", MainCon, "")
            ' SendKeys queues F4 to the focused combo, which opens its drop-down so the reloaded
            ' list is shown straight away.
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub CboProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

End Class
