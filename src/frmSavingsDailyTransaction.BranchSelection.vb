' Handles keys and focus changes on the branch list of the savings daily transaction form. Enter
' reads the checked schemes from CboScheme, rebuilds a table in the report database named with
' Node_ID that holds each account's latest record date, builds a customer query filtered by those
' schemes, then loads ConSet's period into the date pickers and moves focus to the from-date. F1
' and Alt+1 fill CboBranch through FillListView, with the branch set chosen by company code,
' head-office status and the MULTYBRANCHCODE parameter. The Leave handlers stop non-head-office
' users leaving with no branch checked, and they shrink both lists and reset their colour.
Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim tempCode As String = ""
            If e.KeyCode = Keys.Enter Then
                TCusCode = ""
                With CboScheme
                    For i As Integer = 0 To .Items.Count - 1
                        If .Items.Item(i).Checked = True Then
                            ' The "ALL" row is skipped by comparing its first ten characters, so
                            ' it never adds a code.
                            If Trim(Mid(Trim(.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                                ' The scheme code is read as the number after the first backtick,
                                ' e.g. "SAVINGS `12" gives "12,". Text with no backtick is read
                                ' from its start, so "SAVINGS" gives Val 0 and adds "0,".
                                TCusCode = TCusCode & Val(Trim(Mid(.Items.Item(i).Text, InStr(Trim(.Items.Item(i).Text), "`") + 1))) & ","
                            End If
                        End If
                    Next
                End With
                Call ConSet.SKCLEAR("SKSavTranPD" & Node_ID, RepTranCon)

                ' The clear call comes first because SELECT INTO creates the table and fails in
                ' SQL Server if it already exists. UNION drops only identical rows, so an account
                ' in both savtran and savtranl with different latest dates keeps two rows, which
                ' is why later queries group by savno.
                tempCode = "select Max(RecDate) RecDate,SAVNO into  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " from " & TranDb & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' GROUP BY SAVNO union select Max(RecDate) as RecDate,SAVNO from " & TranDb & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y' GROUP BY SAVNO"
                Call ConSet.SKCREATE(tempCode, TranCon)

                ' An empty or "0," code list means no scheme filter, so every open account counts.
                If Trim(TCusCode) = "" Then
                    tempCode = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDb & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                ElseIf Trim(TCusCode) = "0," Then
                    tempCode = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDb & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                Else
                    If Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                        ' The trailing comma is removed so the list fits inside IN(...), e.g.
                        ' "12,15," becomes "12,15".
                        TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                        tempCode = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDb & ".dbo.savmaster where isnull(de,'')<>'Y' " & _
                        " and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having schemecode in(" & Trim(TCusCode) & ") and isnull(closed,'')<>'Y') "
                    Else
                        tempCode = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDb & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                    End If
                End If
                ' Each branch above leaves the outer "cuscode in(" open, and this closes it.
                tempCode = tempCode & ") Order By CusName"

                ' Format gives a string, which is converted back to a Date when assigned to Value.
                Me.DtpFrDate.Value = Format(ConSet.FrDate, "dd/MMM/yyyy")
                Me.DtpToDate.Value = Format(ConSet.ToDate, "dd/MMM/yyyy")
                Me.DtpFrDate.Focus()

            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or _
   UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
   UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" _
   Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" _
   Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' IIf is a function, so SKPARAMCONTROL runs twice whatever the result. An empty
                ' parameter falls back to the default branch, e.g. DefaultBranch "3" gives
                ' "BranchCode in(3)".
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & _
                "" & IIf(Trim(ConSet.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(ConSet.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")
            Else
                If UCase(Trim(compcode)) = "SRR18" Then
                    ' Only the branch whose compcode matches is offered. Single quotes are doubled
                    ' so a quote in compcode cannot end the SQL literal.
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
                ElseIf HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
                Else
                    ' A head office sees every active branch.
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If
            End If
        ElseIf e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt Or e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt Then
            ' This list differs from the F1 list only in leaving out SRR18.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or _
   UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
   UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" _
   Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" _
   Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike F1, the default branch is added to a non-empty parameter list, e.g. "4,5"
                ' gives "in(4,5,3)".
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & _
                "" & IIf(Trim(ConSet.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(ConSet.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch)) & ") ", MainCon, "ALL BRANCH NAME")
            Else
                ' This test uses HeadOffice, while CboBranch_Leave uses ConSet.HeadOffice.
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Replace(Trim(compcode), "'", "''") & "')", MainCon, "ALL BRANCH NAME")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Focus is sent back, so a non-head-office user cannot leave the list until at least one
        ' branch is checked.
        If ConSet.HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
        Else
            ' The list is shrunk only once the selection is accepted.
            CboBranch.Height = 85
            Call BackColorSk(sender, 0)
        End If
    End Sub

    ''' <summary>
    ''' The scheme list has no selection check and is always shrunk and recoloured on leave.
    ''' </summary>
    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        CboScheme.Height = 77
        Call BackColorSk(sender, 0)

    End Sub

End Class
