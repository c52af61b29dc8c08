' Drives keyboard entry on the rate master form, where Enter in a field usually reacts to its
' value and moves focus to the next field, while Enter and Leave handlers pass the control and a
' number to BackColorSk. Three charge-type combos, CboWas, CboMC and CboHm, each show only the
' value box that matches the chosen type, and a NO choice skips straight on along CboWas, CboMC,
' CboHm. The metal combo, stock-group list and product-group list form a cascade: Enter in each
' builds a SQL filter from the codes chosen above it and reloads the next list through
' FillListView or FillCheckedListBox on MainCon, ending at LstProduct. TxtRate leads to
' ChkStockUpDate, whose Enter calls SAVE. A timer ends the program once MainForm's from date
' passes its to date.
Partial Public Class frmDiamondStoneRateMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked on every tick: when MainForm's from date is later than its to date, the timer is
    ''' switched off before the message box so further ticks raise no more boxes while it is open,
    ''' and End then stops the whole program.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    ''' <summary>
    ''' Entering a control calls BackColorSk with the control and 1; the Leave handlers below pass
    ''' 0, 1 or 2 depending on the control, which is the only difference between these small
    ''' handlers.
    ''' </summary>
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter re-routes entry by charge type. All four value boxes are hidden and emptied first, so
    ''' a value typed for an earlier type never stays beside the new one; then the combo text
    ''' chooses which box to show and focus. Keys other than Enter do nothing.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
            ' The comparison is case-insensitive and ignores surrounding spaces, so ' gm ' picks
            ' the GM box; text other than %, GM, FIX, PCS or NO only shows a message and leaves
            ' focus on the combo.
            If UCase(Trim(CboHm.Text)) = "%" Then
                TxtHMper.Visible = True
                TxtHMper.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "GM" Then
                TxtHMgm.Visible = True
                TxtHMgm.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "FIX" Then
                TxtHMfix.Visible = True
                TxtHMfix.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "PCS" Then
                TxtHMpcs.Visible = True
                TxtHMpcs.Focus()
            ElseIf UCase(Trim(CboHm.Text)) = "NO" Then
                ' With NO, no box is shown and the same Enter key event is handed to
                ' TxtHMper_KeyDown, so what follows is whatever that handler does on Enter in the
                ' percent box, without the user visiting it.
                TxtHMper_KeyDown(TxtHMper, e)
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub

    Private Sub CboWas_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Enter
        BackColorSk(sender, 1)
    End Sub


    ''' <summary>
    ''' Same hide, clear and show-one-box steps as CboHm_KeyDown, applied to the TxtWas boxes.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtWasFix.Visible = False
            TxtWasgm.Visible = False
            TxtWasPcs.Visible = False
            TxtWasPer.Visible = False
            TxtWasgm.Text = ""
            TxtWasFix.Text = ""
            TxtWasPcs.Text = ""
            TxtWasPer.Text = ""
            If UCase(Trim(CboWas.Text)) = "%" Then
                TxtWasPer.Visible = True
                TxtWasPer.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "GM" Then
                TxtWasgm.Visible = True
                TxtWasgm.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "FIX" Then
                TxtWasFix.Visible = True
                TxtWasFix.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "PCS" Then
                TxtWasPcs.Visible = True
                TxtWasPcs.Focus()
            ElseIf UCase(Trim(CboWas.Text)) = "NO" Then
                ' NO skips the TxtWas boxes and moves straight to CboMC, the next charge combo in
                ' entry order.
                CboMC.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub

    Private Sub CboMC_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Same hide, clear and show-one-box steps as the other charge combos, applied to the TxtMC
    ''' boxes.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtMCfix.Visible = False
            TxtMCgm.Visible = False
            TxtMCpcs.Visible = False
            TxtMCper.Visible = False
            TxtMCgm.Text = ""
            TxtMCfix.Text = ""
            TxtMCpcs.Text = ""
            TxtMCper.Text = ""
            If UCase(Trim(CboMC.Text)) = "%" Then
                TxtMCper.Visible = True
                TxtMCper.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "GM" Then
                TxtMCgm.Visible = True
                TxtMCgm.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "FIX" Then
                TxtMCfix.Visible = True
                TxtMCfix.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "PCS" Then
                TxtMCpcs.Visible = True
                TxtMCpcs.Focus()
            ElseIf UCase(Trim(CboMC.Text)) = "NO" Then
                ' NO here moves on to CboHm, so a chain of NO answers runs CboWas, then CboMC,
                ' then CboHm.
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub

    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged

    End Sub

    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged

    End Sub

    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboWas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWas.SelectedIndexChanged

    End Sub

    Private Sub ListBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListParty.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSize.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSubProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSubProduct.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListTagType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListTagType.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBranch.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListParty.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListProduct_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListProduct.KeyDown

    End Sub

    Private Sub ListProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProduct.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSize.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSubProduct.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub ListTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListTagType.Leave
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtWasPer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPer.TextChanged

    End Sub

    Private Sub TxtHMfix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMfix.TextChanged

    End Sub


    Private Sub TxtMCfix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMCfix.TextChanged

    End Sub

    Private Sub TxtWasFix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasFix.TextChanged

    End Sub

    Private Sub TxtWasPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtWasPcs.TextChanged

    End Sub

    ''' <summary>
    ''' One handler is wired to SelectedIndexChanged on LstSubProduct, LstParty and LstSize; its
    ''' body is empty, so selection changes in those lists trigger nothing.
    ''' </summary>
    Private Sub LstSubProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstSubProduct.SelectedIndexChanged, LstParty.SelectedIndexChanged, LstSize.SelectedIndexChanged

    End Sub

    Private Sub TxtHMpcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHMpcs.TextChanged

    End Sub

    Private Sub LstProduct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProduct.SelectedIndexChanged

    End Sub

    Private Sub TxtToWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtToWt.TextChanged

    End Sub

    Private Sub ChkStockUpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' TxtRate's Enter leads here, so keyboard entry runs rate, then this check box, then SAVE on
    ''' Enter.
    ''' </summary>
    Private Sub ChkStockUpDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStockUpDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            SAVE()
        End If
    End Sub

    Private Sub ChkStockUpDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves from the rate to ChkStockUpDate rather than saving, so the stock-update choice
    ''' is passed through before SAVE is reached by keyboard.
    ''' </summary>
    Private Sub TxtRate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkStockUpDate.Focus()
        End If
    End Sub

    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter loads LstStockGroup for the chosen metal and focuses it; F1 instead reloads the metal
    ''' combo itself from the Metal table, passing ALL to FillComboBox.
    ''' </summary>
    Private Sub cboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The metal code is the text after the first backtick: for 'Gold`G1' InStr gives 5 and
            ' Mid from 6 gives 'G1'. Single quotes are doubled so the code sits inside the SQL
            ' string literal. Blank or ALL drops the metal filter and lists every stock group
            ' whose active flag is not 'N', where a null flag counts as active.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "ALL")
            Else
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "ALL")
            End If
            LstStockGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub cboMetal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter turns the checked stock groups into a filter for LstProductGroup and moves focus
    ''' there; F1 only refreshes LstStockGroup with the same two queries cboMetal_KeyDown uses.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim Sn As String = ""
            ' Item 0 checked means no code list is built, so the filter falls back to the metal
            ' choice below; otherwise items from index 1 on are scanned, and having none checked
            ' stops with a message before any query runs.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Sn) <> "" Then
                            Sn = Sn & ","
                        End If
                        ' Each code is Val of the text after the first backtick: a checked item
                        ' 'Studs`12' yields 12, and two checked items 12 and 15 build '12,15'.
                        ' Text with no backtick makes InStr return 0, so Val reads the whole text,
                        ' giving 0 when it starts with a letter.
                        Sn = Sn & Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                    End If
                Next I
                If Trim(Sn) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            ' With '12,15' the clause becomes ' and isnull(StockGroupCode,0) in (12,15) '. With no
            ' codes, a metal choice limits product groups to stock groups of that metal through
            ' nested subqueries, and with no metal either the clause stays empty and every active
            ' product group is listed.
            If Trim(Sn) <> "" Then
                Sn = " and isnull(StockGroupCode,0) in (" & Sn & ") "
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    Sn = " and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                End If
            End If
            ' Focus moves to the reloaded list so the next Enter continues in
            ' LstProductGroup_KeyDown.
            LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' " & Sn & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')) order by StockGroup", MainCon, "ALL")
            Else
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' order by StockGroup", MainCon, "ALL")
            End If
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter fills LstProduct from the checked product groups and focuses it; F1 refreshes
    ''' LstProductGroup itself. Both branches rebuild the stock-group code list from LstStockGroup's
    ''' current checks instead of keeping it from the earlier step, so later changes to those checks
    ''' are picked up.
    ''' </summary>
    Private Sub LstProductGroup_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProductGroup.KeyDown
        Dim PN As String = ""
        Dim Pc As Integer
        If e.KeyCode = Keys.Enter Then
            Dim Sn As String = ""
            Dim I As Integer
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Sn) <> "" Then
                            Sn = Sn & ","
                        End If
                        Sn = Sn & Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                    End If
                Next I
                If Trim(Sn) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            ' With product-group item 0 checked, products are limited through a subquery on
            ' ProductGroup: to groups under the checked stock-group codes, or failing those to
            ' groups under the chosen metal, or not at all when neither applies.
            If LstProductGroup.Items(0).Checked = True Then
                If Trim(Sn) <> "" Then
                    If Trim(Sn) <> "" Then
                        Sn = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (" & Sn & ")) "
                    End If
                Else
                    If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                        Sn = " and ProductGroupCode in (Select ProductGroupCode from ProductGroup where isnull(active,'')<>'N'  and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')))) "
                    End If
                End If
                LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where isnull(active,'')<>'N' " & Sn & " order by Name", MainCon, "ALL")
            Else
                ' Otherwise the checked product groups from index 1 on give their codes the same
                ' backtick-and-Val way, and the product query filters only by these product-group
                ' codes; the stock-group codes gathered above are not applied in this branch.
                PN = ""
                For Pc = 1 To LstProductGroup.Items.Count - 1
                    If LstProductGroup.Items(Pc).Checked = True Then
                        If Trim(PN) <> "" Then
                            PN = PN & ","
                        End If
                        PN = PN & Val(Trim(Mid(LstProductGroup.Items(Pc).Text, InStr(Trim(LstProductGroup.Items(Pc).Text), "`") + 1)))
                    End If
                Next Pc
                ' No checked product group stops here with a message, leaving LstProduct as it
                ' was.
                If Trim(PN) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                End If
                LstProduct = FillCheckedListBox(LstProduct, "select ProName Name,ProCode Code from Product where ProductGroupCode in(" & Trim(PN) & ") and isnull(Active,'')<>'N' order by Name", MainCon, "ALL")
            End If
            LstProduct.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim Sn As String = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For I As Integer = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(I).Checked = True Then
                        If Trim(Sn) <> "" Then
                            Sn = Sn & ","
                        End If
                        Sn = Sn & Val(Trim(Mid(LstStockGroup.Items(I).Text, InStr(Trim(LstStockGroup.Items(I).Text), "`") + 1)))
                    End If
                Next I
                If Trim(Sn) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            If Trim(Sn) <> "" Then
                Sn = " and isnull(StockGroupCode,0) in (" & Sn & ") "
            Else
                If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                    Sn = " and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "'))) "
                End If
            End If
            LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup where isnull(active,'')<>'N' " & Sn & " order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstProductGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged

    End Sub

    Private Sub LstProductGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstProductGroup.SelectedIndexChanged

    End Sub
End Class
