' Handles keys in the branch combo. Enter moves focus to LstCell, while F1 and Alt+1 refill the
' combo through FillListView with active branches picked by the current compcode. Each key chooses
' its query from a fixed list of company codes, the MULTYBRANCHCODE parameter and the HeadOffice
' flag. Every query leaves out branches whose Active is 'N'. The control returned by FillListView
' replaces CboBranch, so later reads of the combo see the refilled list.
Partial Public Class FrmSavingsClosed
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Enter only moves on to LstCell without running a query; just F1 and Alt+1 reload the
        ' combo.
        If e.KeyCode = Keys.Enter Then
            LstCell.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' For any code in this list, F1 limits branches to the comma-separated MULTYBRANCHCODE
            ' parameter text. When that text is blank, it falls back to the numeric DefaultBranch.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' IIf evaluates both arguments, so SKPARAMCONTROL runs twice whichever value is
                ' used. For example, parameter text 3,5 gives in(3,5), and blank text with
                ' DefaultBranch 7 gives in(7).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
            ElseIf UCase(Trim(compcode)) = "SRR88" Then
                ' Lists every active branch and, unlike the other calls, passes an empty final
                ' caption argument.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            Else
                ' Codes outside the lists depend on HeadOffice. Without it, only the branch whose
                ' compcode matches the current one is offered; with it, all active branches are
                ' offered.
                If HeadOffice = False Then
                    ' Single quotes in compcode are doubled so the value stays inside the SQL
                    ' string literal.
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If

            End If
        ElseIf (e.KeyCode = Keys.D1 AndAlso e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 AndAlso e.Modifiers = Keys.Alt) Then
            ' Alt+1, from the top row or the keypad, uses the F1 code list minus SRR18, so that
            ' code falls through to the HeadOffice test below.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike F1, a non-blank parameter list also gets DefaultBranch appended. Text 3,5
                ' with DefaultBranch 7 becomes in(3,5,7), while blank text still gives in(7).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "ALL BRANCH NAME")

            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If
            End If
        End If
    End Sub
End Class
