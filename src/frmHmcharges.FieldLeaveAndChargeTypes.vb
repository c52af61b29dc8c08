' Handles keyboard navigation, focus highlighting and list filtering on the charge-entry form.
' Each charge combo (CboHm, CboWas, CboMC) reacts to Enter by clearing and hiding its four value
' boxes (%, GM, FIX, PCS) and showing only the one that matches the typed unit. Focus is passed
' along a chain: TxtRate to ChkStockUpDate to CboWas, CboWas on "NO" to CboMC, and CboMC on "NO"
' to CboHm. The tag-type checked list is copied into ListTagType as a filter, and the stock-group
' list is turned into a SQL IN clause used to refill LstProductGroup. Most Enter and Leave
' handlers just pass the control to BackColorSk, and SkTimer ends the program once the main form's
' from-date passes its to-date.
Partial Public Class frmHmcharges
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter turns the checked entries of LstTagType into rows of ListTagType and moves to TxtFrWt.
    ''' A letter or digit key instead adds to a type-ahead search string, which is held in the Tag
    ''' of a Timer that is itself kept in the list's Tag.
    ''' </summary>
    Private Sub LstTagType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstTagType.KeyDown
        Dim tmr As System.Windows.Forms.Timer

        If e.KeyCode = Keys.Enter Then
            Dim i As Integer = 0
            With ListTagType
                ' Clear removes the columns as well as the items, so the single column has to be
                ' added again on every Enter or the list would have none.
                .Clear()
                .Items.Clear()
                .Columns.Add("TagType", 500)
                ' Item 0 acts as the "ALL" entry: when it is checked the other checks are ignored
                ' and a single "ALL" row is written.
                If LstTagType.GetItemChecked(0) = True Then
                    .Items.Add("ALL")
                Else
                    For i = 1 To LstTagType.Items.Count - 1
                        If LstTagType.GetItemChecked(i) = True Then
                            ' Item text is expected as "name`code", and only the part before the
                            ' first backtick is kept; for example "GOLD`12" becomes "GOLD".
                            .Items.Add(Mid(Trim(LstTagType.Items(i)), 1, InStr(Trim(LstTagType.Items(i)), "`") - 1))
                        End If
                    Next i
                End If
            End With
            TxtFrWt.Focus()

        ElseIf Char.IsLetterOrDigit(Chr(e.KeyValue)) Then
            ' Suppressing the key stops the list's own one-letter jump, so only the buffered
            ' search below moves the selection.
            e.SuppressKeyPress = True
            ' The first keystroke creates a one-second Timer with an empty search buffer and
            ' attaches it to the control. Later keystrokes reuse that timer and restart it, so
            ' characters typed less than a second apart extend the same buffer.
            If sender.tag Is Nothing OrElse Not TypeOf sender.tag Is System.Windows.Forms.Timer Then
                tmr = New Timer
                tmr.Interval = 1000
                tmr.Tag = ""
                sender.Tag = tmr
                AddHandler tmr.Tick, AddressOf tmr_Tick
                tmr.Start()
            Else
                sender.Tag.Stop()
                sender.Tag.Start()
            End If
            ' The typed character is appended to the buffer; typing G then O quickly searches for
            ' "GO". FindString matches from the start of item text without regard to case and
            ' returns -1 when nothing matches, in which case the selection stays as it was.
            sender.Tag.Tag = sender.Tag.Tag & Chr(e.KeyValue)
            Dim selItem As Integer = CType(sender, CheckedListBox).FindString(CStr(sender.Tag.Tag))
            If selItem <> -1 Then
                CType(sender, CheckedListBox).SelectedItem = CType(sender, CheckedListBox).Items(selItem)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaving the list guarantees that at least one entry is checked. If none is, item 0 ("ALL")
    ''' is checked, so the Enter logic above always has a selection. The class-level chk flag is
    ''' overwritten here.
    ''' </summary>
    Private Sub LstTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstTagType.Leave
        BackColorSk(sender)
        chk = False
        With LstTagType
            For i As Integer = 0 To .Items.Count - 1
                If .GetItemChecked(i) = True Then
                    chk = True
                    Exit For
                End If
            Next
            If chk = False Then
                .SetItemCheckState(0, CheckState.Checked)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Only the highlight is applied on entry; the KeyDown and Leave handlers for LstAdd do
    ''' nothing.
    ''' </summary>
    Private Sub LstAdd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstAdd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstAdd.KeyDown
    End Sub
    Private Sub LstAdd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstAdd.Leave
    End Sub
    Private Sub TxtFrWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFrWt.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtHMfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMfix.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtHMgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMgm.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtHMpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMpcs.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtHMper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHMper.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtMCfix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCfix.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtMCgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCgm.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtMCpcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCpcs.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtMCper_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMCper.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtToWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtToWt.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtWasFix_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasFix.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtWasgm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasgm.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtWasPcs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPcs.Leave
        BackColorSk(sender)
    End Sub
    Private Sub TxtWasPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtWasPer.Leave
        BackColorSk(sender)
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The check runs on every tick. The timer is disabled before the message box so it cannot
        ' fire again while the box is open, and End then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub CboHm_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' On Enter, all four hallmark value boxes are hidden and emptied first, so a value typed under
    ''' an earlier unit cannot remain. The unit text is trimmed and upper-cased, so " gm " selects
    ''' TxtHMgm; any unrecognised text only shows a message and leaves every box hidden.
    ''' </summary>
    Private Sub CboHm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboHm.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtHMfix.Visible = False
            TxtHMgm.Visible = False
            TxtHMpcs.Visible = False
            TxtHMper.Visible = False
            TxtHMgm.Text = ""
            TxtHMfix.Text = ""
            TxtHMpcs.Text = ""
            TxtHMper.Text = ""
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
                ' "NO" needs no value box, so the same key event is handed to TxtHMper_KeyDown,
                ' reusing whatever onward navigation that handler performs for Enter.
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
    ''' Same reset-then-show rule as CboHm, applied to the wastage value boxes. Here "NO" skips
    ''' straight to the making-charge combo.
    ''' </summary>
    Private Sub CboWas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWas.KeyDown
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
    ''' Same reset-then-show rule for the making-charge boxes, with "NO" moving on to the hallmark
    ''' combo.
    ''' </summary>
    Private Sub CboMC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboMC.KeyDown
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
                CboHm.Focus()
            Else
                MsgBox("Invalid Selecion")
            End If
        Else
        End If
    End Sub
    Private Sub CboHm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboHm.Leave
        BackColorSk(sender)
    End Sub
    Private Sub CboHm_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboHm.SelectedIndexChanged
    End Sub
    Private Sub CboMC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboMC.Leave
        BackColorSk(sender)
    End Sub
    Private Sub CboMC_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboMC.SelectedIndexChanged
    End Sub
    Private Sub CboWas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWas.Leave
        BackColorSk(sender)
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
    ''' <summary>
    ''' Unlike the text boxes and combos, these list Leave handlers pass 1 to BackColorSk, the same
    ''' argument their Enter handlers use.
    ''' </summary>
    Private Sub ListBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBranch.Leave
        BackColorSk(sender, 1)
    End Sub
    Private Sub ListParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListParty.Leave
        BackColorSk(sender, 1)
    End Sub
    Private Sub ListProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListProduct.KeyDown
    End Sub
    Private Sub ListProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListProduct.Leave
        BackColorSk(sender, 1)

    End Sub
    ''' <summary>
    ''' One handler serves both ListSize and LstSize.
    ''' </summary>
    Private Sub ListSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSize.Leave, LstSize.Leave
        BackColorSk(sender, 1)
    End Sub
    Private Sub ListSubProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSubProduct.Leave
        BackColorSk(sender, 1)
    End Sub
    Private Sub ListTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListTagType.Leave
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkStockUpDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkStockUpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStockUpDate.KeyDown
        ' Enter here continues the entry chain at the wastage combo.
        If e.KeyCode = Keys.Enter Then CboWas.Focus()
    End Sub
    Private Sub ChkStockUpDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpDate.Leave
        ' This is the only Leave handler in the file that passes 2 to BackColorSk.
        BackColorSk(sender, 2)
    End Sub
    ''' <summary>
    ''' One Enter handler is shared by TxtRate, TxtFrWt and the four wastage value boxes.
    ''' </summary>
    Private Sub TxtRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Enter, TxtFrWt.Enter, TxtWasPer.Enter, TxtWasgm.Enter, TxtWasPcs.Enter, TxtWasFix.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub TxtRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRate.KeyDown
        ' Enter on the rate box moves to the stock-update check box, the next step in the chain.
        If e.KeyCode = Keys.Enter Then ChkStockUpDate.Focus()
    End Sub
    Private Sub TxtRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRate.Leave
        BackColorSk(sender)
    End Sub
    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter builds a stock-group condition and reloads LstProductGroup from it; F1 reloads the
    ''' stock-group list itself. Unlike LstTagType this is a ListView, so checks are read from
    ''' Items(i).Checked.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim stockgroupcode As String = ""
            Dim itr As Integer
            ' When item 0 ("ALL") is checked, the code list stays empty, and only MetalFilter (if
            ' set) narrows the product groups below.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For itr = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(itr).Checked = True Then
                        If Trim(stockgroupcode) <> "" Then stockgroupcode = stockgroupcode & ","
                        ' The code after the first backtick is passed through Val, so the list
                        ' holds only numbers. For example, checked items "RINGS`7" and "CHAINS`12"
                        ' give "7,12".
                        stockgroupcode = stockgroupcode & Val(Trim(Mid(LstStockGroup.Items(itr).Text, InStr(Trim(LstStockGroup.Items(itr).Text), "`") + 1)))
                    End If
                Next
                ' With neither "ALL" nor any group checked, the user is warned and the
                ' product-group list is not refilled.
                If Trim(stockgroupcode) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
            End If
            If Trim(stockgroupcode) <> "" Then
                ' Continuing the example, the condition becomes " and isnull(StockGroupCode,0) in
                ' (7,12) ", which is appended to the product-group query's WHERE clause.
                stockgroupcode = " and isnull(StockGroupCode,0) in (" & stockgroupcode & ") "
            ElseIf Trim(MetalFilter) <> "" Then
                ' With "ALL" checked and MetalFilter set, product groups are limited to stock
                ' groups whose stock type belongs to a metal listed in MetalFilter. With neither
                ' set, no extra condition is added.
                stockgroupcode = " and isnull(StockGroupCode,0) in (select StockGroupCode from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & ")))) "
            End If
            ' FillListView's return value is assigned back to LstProductGroup, and focus moves
            ' there so the user can continue choosing.
            LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & stockgroupcode & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refreshes the stock-group choices, narrowing them by MetalFilter through stock
            ' type and metal when it is non-empty.
            If Trim(MetalFilter) <> "" Then
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' and stocktypecode in(select StockTypeCode from StockType with (nolock) where Metal_Code in(select Metal_Code from Metal with (nolock) where MetalCode in(" & Trim(MetalFilter) & "))) order by StockGroup", MainCon, "ALL")
            Else
                LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by StockGroup", MainCon, "ALL")
            End If
        End If
    End Sub
    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender)
    End Sub
    Private Sub LstProductGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProductGroup.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
