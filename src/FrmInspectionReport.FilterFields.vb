' Keyboard-driven filter fields for an inspection report form. A focused combo box turns aqua and
' goes back to white when focus leaves it. Enter moves focus along fixed chains: metal, branch,
' counter, tag type; product, sub-product, size, days; from date, to date, view button. F1 reloads
' a combo's list from the database through FillComboBox1 or FillComboBox. The product, sub-product
' and size queries are built in the shared StrStr string and narrowed by the metal, counter and
' product combos when they hold something other than blank or ALL, so those combos should be
' chosen first. A timer ends the program when the main form's from date passes its to date.
Partial Public Class FrmInspectionReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets BackColor on any object through late binding. Pattern 1 gives Aqua and any other value
    ''' gives White, so Enter handlers pass 1 and Leave handlers pass 0.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        ' Key code 13 is Enter and 112 is F1. Enter moves to the tag type combo. F1 refills the
        ' counter list with counters whose Active is blank or anything but N, passing ALL as the
        ' fourth argument, the value the filters below treat as no filter.
        If e.KeyCode = 13 Then
            CboTagType.Focus()
        ElseIf e.KeyCode = 112 Then
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = 13 Then
            CboPCounter.Focus()
        ElseIf e.KeyCode = 112 Then
            ' On F1, the listed company codes get only the branch codes in the MULTYBRANCHCODE
            ' parameter, or DefaultBranch when that parameter is blank. For example, parameter 3,5
            ' gives in(3,5), and a blank parameter with DefaultBranch 1 gives in(1). IIf evaluates
            ' both arms, so SKPARAMCONTROL runs again on every press.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Or UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL", 1)
            Else
                ' Other companies see only their own branch unless HeadOffice is set, in which
                ' case every active branch is listed. The subquery must yield at most one
                ' BranchCode for the compcode, and single quotes in the code are doubled so the
                ' SQL literal stays intact.
                If HeadOffice = False Then
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL", 1)
                End If
            End If
        ElseIf e.KeyCode = 49 And e.Modifiers = Keys.Alt Or e.KeyCode = 97 And e.Modifiers = Keys.Alt Then
            ' Same company list as F1 except SRR18, which here falls through to the HeadOffice
            ' test. When the parameter is set, DefaultBranch is appended: parameter 3,5 with
            ' DefaultBranch 1 gives in(3,5,1), where F1 would give in(3,5).
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranch = FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "ALL", 1)
            Else
                If HeadOffice = False Then
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL", 1)
                Else
                    CboBranch = FillComboBox1(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL", 1)
                End If
            End If
        End If
    End Sub

    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = 13 Then
            ' Enter loads the sub-product combo for the current filters and then moves focus
            ' there. StrStr is rebuilt from the base query each time because the other handlers
            ' write to it too.
            StrStr = "select SubProName Name,SubCode Code " & _
                     "from SubProduct S inner join Product P on P.Procode=S.ProCode " & _
                     "where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            ' Each filter applies only when its combo is neither blank nor ALL. It uses the text
            ' after the first backtick, or the whole text when there is none, since InStr then
            ' returns 0. Metal is compared as quoted text, while counter and product go through
            ' Val, so Ring`12 gives 12 and non-numeric text gives 0.
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            StrStr = StrStr + " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            CboSubProName.Focus()
        ElseIf e.KeyCode = 112 Then
            ' F1 refills the product list narrowed only by metal and counter, so the current
            ' product choice does not restrict its own list.
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            StrStr = StrStr + " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The size list is filtered through the Product join by metal, counter and product,
            ' but not by the chosen sub-product.
            StrStr = "select SizeName Name,sizeCode Code " & _
                     "from SizeMaster S inner join Product P on P.Procode=S.ProCode " & _
                     "where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            StrStr = StrStr + " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        ElseIf e.KeyCode = 112 Then
            ' F1 here rebuilds the same sub-product query that Enter on the product combo uses.
            StrStr = "select SubProName Name,SubCode Code " & _
                     "from SubProduct S inner join Product P on P.Procode=S.ProCode " & _
                     "where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            StrStr = StrStr + " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        Call BackColorSk(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        ' Size ends its chain; Enter moves to the days box.
        If e.KeyCode = Keys.Enter Then TxtDays.Focus()
    End Sub
    ''' <summary>
    ''' Each Leave handler restores white, undoing the aqua set by the matching Enter handler.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboPCounter_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboStProcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboStSubcode_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        ' Enter on the to date enables the view button as well as focusing it, so this step must
        ' run before the button can be used.
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Private Sub SKTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' Compares the date pickers on the main form, not this form's pickers of the same names.
        ' Once the from date is later, the timer is stopped so the message shows only once, and
        ' End then terminates the whole application without raising form closing events.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter goes to the branch combo, starting the metal, branch, counter, tag type chain. F1
        ' lists every metal with no active filter, using FillComboBox rather than FillComboBox1.
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub

    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub
End Class
