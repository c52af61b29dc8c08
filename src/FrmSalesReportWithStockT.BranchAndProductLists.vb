' Drives the keyboard selection of branches, products and sub-products on this sales report form.
' Each list turns aqua on entry through BackColorSk. In the branch and product lists, Ctrl+A
' checks every item and Ctrl+R unchecks every item. F1, and Alt+1 for branches, reloads a list
' from the database through FillListView. Enter on the product list narrows sub-products by the
' checked metals in LstMetal, the checked products and the counter in CboPCounter, fills
' LstSubProName and hands focus to it. Item 0 of LstMetal and LstProName acts as an all-entry:
' when it is checked, that list adds no filter.
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is taken as Object and its backcolor is set late-bound, so any control with that
    ''' property can be passed. Pattern 1 gives aqua, 2 gives transparent, and any other value gives
    ''' white.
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
    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter does not load anything; it only moves on to the metal list, the next step of the
        ' selection chain.
        If e.KeyCode = Keys.Enter Then
            LstMetal.Focus()
        ElseIf e.KeyCode = Windows.Forms.Keys.A And e.Modifiers = Keys.Control Then
            ' Modifiers must equal Control exactly, so Ctrl+Shift+A does not check the items.
            With CboBranch
                For R = 0 To .Items.Count - 1
                    .Items(R).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.R And e.Modifiers = Keys.Control Then
            With CboBranch
                For R = 0 To .Items.Count - 1
                    .Items(R).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' For this group of company codes, only the branches named in the MULTYBRANCHCODE
            ' parameter are offered.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' The parameter text is placed directly inside in(...). For example, "3,5" gives
                ' BranchCode in(3,5). If the parameter is blank, the list falls back to
                ' Val(DefaultBranch) alone, so a blank default gives in(0).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            ElseIf UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "EEEEE" Then
                ' These two codes see every active branch, whatever the HeadOffice flag says.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            ElseIf HeadOffice = False Then
                ' A branch office sees only the branch whose compcode matches its own. Quotes in
                ' compcode are doubled so the literal stays closed.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Windows.Forms.Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike F1, this appends the default branch to the parameter list. For example,
                ' "3,5" with default 1 gives in(3,5,1).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "")
            ElseIf HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If
    End Sub
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstProName.KeyDown
        ' Enter collects two filters in turn in CProCode, first metals and then products, and
        ' moves each finished clause into CMetal before reusing CProCode.
        If e.KeyCode = Keys.Enter Then
            Dim I As Integer
            Dim CMetal As String = ""
            Dim CProCode As String = ""
            ' Checked item 0 means all metals, so no metal clause is added.
            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(CProCode) <> "" Then CProCode = CProCode & ","
                        ' The code is the text after the backtick, quoted and with its quotes
                        ' doubled. For example, "Gold`G" has its backtick at position 5, Mid
                        ' starts at 6 and gives 'G'. With no backtick InStr returns 0, so the
                        ' whole text is used.
                        CProCode = CProCode & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                ' Nothing checked beyond item 0 stops here with a message, before any query runs.
                If Trim(CProCode) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                Else
                    CProCode = " and isnull(P.Metal,'') in(" & Trim(CProCode) & ") "
                End If
            End If
            CMetal = CProCode
            CProCode = ""
            If LstProName.Items(0).Checked = True Then
            Else
                For I = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(I).Checked = True Then
                        If Trim(CProCode) <> "" Then CProCode = CProCode & ","
                        ' Product codes are numeric and Val turns the text after the backtick into
                        ' a number. Non-numeric text becomes 0.
                        CProCode = CProCode & Val(Trim(Mid(LstProName.Items(I).Text, InStr(Trim(LstProName.Items(I).Text), "`") + 1)))
                    End If
                Next
                If Trim(CProCode) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                Else
                    CProCode = " and isnull(P.Procode,0) in(" & Trim(CProCode) & ") "
                End If

            End If
            ' The metal and product clauses are joined, so a sub-product must pass both, and
            ' either clause may be empty.
            CMetal = CMetal & CProCode
            CProCode = ""
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & CMetal
            ' A blank counter or "ALL" adds no counter filter. Otherwise the numeric code after
            ' the backtick is compared with P.PCounter.
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            StrStr = StrStr & " order by SubProName"
            ' "ALL" is passed as the last argument here, as for the lists whose first item is
            ' treated as the all-entry. The branch loads pass "" instead.
            LstSubProName = FillListView(LstSubProName, 550, StrStr, MainCon, "ALL")
            LstSubProName.Focus()
            ' The F4 keystroke is sent after focus moves, so it reaches LstSubProName rather than
            ' this list.
            SendKeys.Send("{F4}")
        ElseIf e.KeyCode = Windows.Forms.Keys.A And e.Modifiers = Keys.Control Then
            With LstProName
                For R = 0 To .Items.Count - 1
                    .Items(R).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.R And e.Modifiers = Keys.Control Then
            With LstProName
                For R = 0 To .Items.Count - 1
                    .Items(R).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Windows.Forms.Keys.F1 Then
            ' F1 rebuilds the product list from the checked metals only. Products already checked
            ' are not used, because this reload replaces them.
            Dim I As Integer
            Dim CMetal As String = ""
            Dim CProCode As String = ""
            If LstMetal.Items(0).Checked = True Then
            Else
                For I = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(I).Checked = True Then
                        If Trim(CProCode) <> "" Then CProCode = CProCode & ","
                        CProCode = CProCode & "'" & Replace(Trim(Mid(LstMetal.Items(I).Text, InStr(Trim(LstMetal.Items(I).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next
                If Trim(CProCode) = "" Then
                    MsgBox("Please Select Any Metal")
                    ' Leaving here keeps the current product list unchanged.
                    Exit Sub
                Else
                    CProCode = " and isnull(P.Metal,'') in(" & Trim(CProCode) & ") "
                End If
            End If
            CMetal = CProCode
            ' The alias P is needed because the shared metal and counter clauses refer to P.Metal
            ' and P.PCounter.
            StrStr = "select ProName Name,Procode Code from Product P where isnull(active,'')<>'N' "
            StrStr = StrStr & CMetal
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            StrStr = StrStr & " order by ProName"
            ' Passing "ALL" again gives the reloaded list the all-entry at index 0, which the
            ' Enter branch relies on.
            LstProName = FillListView(LstProName, 550, StrStr, MainCon, "ALL")
        End If
    End Sub
    ''' <summary>
    ''' Sub-products get the same aqua highlight when focus arrives, including the focus move made
    ''' by the Enter branch above.
    ''' </summary>
    Private Sub LstSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
