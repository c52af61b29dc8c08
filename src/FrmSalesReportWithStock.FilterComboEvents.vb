' Drives the filter controls of a sales-with-stock report form: it highlights each filter combo
' while it has focus, moves focus along a fixed chain on Enter, and reloads lookup lists from the
' database on F1. Enter walks branch → metal → product → sub-product → from date → to date → date
' check box. It also walks counter → tag type and size → salesman. Enter on metal or product also
' reloads the next combo, filtered by the metal, counter and product already chosen. Every filter
' takes the text after the first backtick in a combo's text as its code. The handlers overwrite
' the shared form field StrStr and reassign the combo fields with whatever the fill helpers
' return.
Partial Public Class FrmSalesReportWithStock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets BackColor through late binding, so Str can be any object with a BackColor property.
    ''' Pattern 1 gives aqua (used on Enter), 2 gives transparent, and any other value, such as the
    ''' 0 passed by the Leave handlers, gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboPCounter_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        BackColorSK(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter hands focus to the tag type combo. F1 reloads the counter list with counters not
    ''' marked inactive, sorted by name.
    ''' </summary>
    Private Sub CboPCounter_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboTagType.Focus()
        End If
        If e.KeyCode = Keys.F1 Then
            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSK(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            cboMetal.Focus()
        End If

        If e.KeyCode = Keys.F1 Then
            ' For the listed company codes, the branch list is limited to the codes in the
            ' MULTYBRANCHCODE parameter text. When that text is blank, it falls back to
            ' Val(DefaultBranch). Example: parameter "3,5" yields "BranchCode in(3,5)", and a
            ' blank parameter with DefaultBranch "2" yields "BranchCode in(2)".
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If

        ' And binds tighter than Or here, so this matches Alt+1 on either the number row or the
        ' numpad. The comparison uses equality, so Alt must be the only modifier held.
        If e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Then
            ' Unlike F1, this branch always adds the default branch to the parameter list.
            ' Example: parameter "3,5" with DefaultBranch "2" gives "in(3,5,2)".
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "")
            Else
                ' Other companies get the head-office rule: every active branch, or only their own
                ' branch.
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
                End If
            End If
        End If
    End Sub

    Private Sub CboProName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        BackColorSK(sender, 1)
    End Sub

    Private Sub CboProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        ' Enter on the product combo fills the sub-product list, keeping only rows where both the
        ' sub-product and its parent product are active.
        If e.KeyCode = Keys.Enter Then
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                ' Metal is compared as quoted text with single quotes doubled. Counter and product
                ' codes go through Val, so non-numeric text becomes 0. With no backtick, InStr
                ' returns 0 and Mid starts at 1, so the whole text is used. Example: counter text
                ' "Main`4" adds "PCounter=4".
                StrStr = StrStr + " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr + " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
            ' Focus has to move before SendKeys, because the keystroke goes to the focused
            ' control. F4 then drops open the freshly filled sub-product list.
            CboSubProName.Focus()
            SendKeys.Send("{F4}")
        End If

        ' F1 rebuilds the product list, narrowed only by the metal and counter selections.
        If e.KeyCode = Keys.F1 Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr + " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        BackColorSK(sender, 1)
    End Sub

    Private Sub CboSubProName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
        ' Runs the same sub-product query as Enter on the product combo, but leaves focus where it
        ' is.
        If e.KeyCode = Keys.F1 Then
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            If Trim(CboProName.Text) <> "" And Trim(CboProName.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.procode,0) =" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr + " order by SubProName"
            CboSubProName = FillComboBox1(CboSubProName, StrStr, MainCon, "ALL", 1)
        End If
    End Sub
    Private Sub CboSize_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.Enter
        BackColorSK(sender, 1)
    End Sub
    Private Sub CboSize_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSize.KeyDown
        ' Moves to the salesman combo and opens its list with F4, in the same way as the
        ' product-to-sub-product step.
        If e.KeyCode = Keys.Enter Then
            CboSalesMan.Focus()
            SendKeys.Send("{F4}")
        End If
        If e.KeyCode = Keys.F1 Then
            ' Sizes are joined to Product only to drop inactive products. No other filter narrows
            ' this list.
            StrStr = "select SizeName Name,sizeCode Code from SizeMaster S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr + " order by SizeName"
            CboSize = FillComboBox1(CboSize, StrStr, MainCon, "ALL", 1)
            CboSize.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Pattern 0 falls through to white, which undoes the aqua set on Enter.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSK(sender, 0)
    End Sub

    Private Sub CboPCounter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboPCounter.Leave
        BackColorSK(sender, 0)
    End Sub

    Private Sub CboProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboProName.Leave
        BackColorSK(sender, 0)
    End Sub
    Private Sub CboSize_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.Leave
        BackColorSK(sender, 0)
    End Sub

    Private Sub CboSubProName_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSK(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSK(sender, 0)
    End Sub

    ''' <summary>
    ''' The two date pickers only take part in the Enter chain, which ends at the date check box.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkDate.Focus()
        End If
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        ' Enter on metal loads the product list with the same filters as F1 on the product combo,
        ' then moves focus there without opening the list.
        If e.KeyCode = Keys.Enter Then
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.Metal,'')='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "' "
            End If
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr + " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr + " order by ProName"
            CboProName = FillComboBox1(CboProName, StrStr, MainCon, "ALL", 1)
            CboProName.Focus()
        End If

        If e.KeyCode = Keys.F1 Then
            ' F1 uses FillComboBox rather than FillComboBox1 and lists every metal, with no active
            ' filter or sort.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' Entering the grid swaps the help label to show the keys that apply to it.
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
End Class
