' Handles keyboard navigation and on-demand list loading for the sales report's filter controls.
' Entering a combo paints it aqua through BackColorSk, and leaving paints it white. Enter moves
' focus along a fixed chain of filters, and F1 reloads a combo's items from the database. The
' product and sub-product queries read the current metal, counter and product selections, so those
' combos should be chosen before the lists that depend on them are filled. Queries are built in
' the shared StrStr field, which each handler rebuilds from scratch before use.
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late bound, so any control with a BackColor property works, and a sender without one
    ''' fails at run time. Pattern 1 gives aqua for focus, 2 gives transparent, and every other
    ''' value, such as the 0 passed by the Leave handlers, gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = System.Drawing.Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = System.Drawing.Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub
    ''' <summary>
    ''' Each Enter handler passes pattern 1 so the focused combo shows aqua.
    ''' </summary>
    Private Sub CboPCounter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboPCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to the tag type combo without opening it, unlike the sub-product
            ' handler, which also sends F4.
            CboTagType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads counters and skips rows whose active flag is 'N', while a null flag
            ' counts as active. "ALL" is passed to the helper, and the returned combo replaces the
            ' field.
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on to department, while F1 and Alt+1 reload branches with different
            ' branch sets.
            CboDepartment.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Company codes in this list get branches limited to the comma-separated codes in the
            ' MULTYBRANCHCODE parameter, or to DefaultBranch when that parameter is blank. For
            ' example, a parameter of "3,5" yields BranchCode in(3,5).
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                ' Restricts the list to the single branch whose compcode matches the current
                ' company, with quotes doubled inside the literal.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                ' These codes see every active branch whatever the HeadOffice flag holds.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            Else
                ' For other companies HeadOffice decides: a branch office sees only its own
                ' branch, and the head office sees all active branches.
                If Not HeadOffice Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike F1, this appends DefaultBranch to the parameter list: "3,5" with
                ' DefaultBranch 2 gives in(3,5,2), and a blank parameter gives in(2). IIf
                ' evaluates both arguments, so the parameter is read twice even when blank.
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), (Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch))) & ") ", MainCon, "")
            Else
                If Not HeadOffice Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        End If
    End Sub
    Private Sub CboProName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on the product combo fills the sub-product list with active sub-products of
            ' active products, narrowed by any metal, counter and product already chosen.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' A selection's code is the text after the first backtick, so "GOLD`G" gives G.
                ' With no backtick, InStr returns 0 and the whole text is used. Metal is compared
                ' as a quoted string with quotes doubled.
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                ' Counter and product codes go through Val, so non-numeric text becomes 0 and
                ' matches only rows whose code is 0 or null.
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            CboSubProName.Focus()
            ' F4 is sent after the focus change, so it opens the dropdown of the newly focused
            ' sub-product combo.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 lists products filtered by metal and counter only, not by the current product
            ' text.
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' This is the same query as in the product combo's Enter handler, and the two must be
            ' changed together to give the same list.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboSalesMan.Focus()
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Keys.F1 Then
            ' Sizes are listed without metal or product filters, and the join drops only sizes
            ' whose product is inactive or missing.
            StrStr = "select SizeName Name,sizeCode Code from SizeMaster S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Each Leave handler passes 0, which BackColorSk treats as white.
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboPCounter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CboTagType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' The date pickers only forward focus: from date to to date, then to the salesman check
        ' box.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then ChkSalesMan.Focus()
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on metal starts the chain from metal to branch to department.
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Unlike the other combos, metal uses FillComboBox with no active-flag filter, so
            ' every metal row is listed.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub
    Private Sub Msf_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' Shows the grid's key hints whenever it gains focus.
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
End Class
