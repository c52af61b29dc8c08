' Loads the option, scheme and branch check lists of a form that selects savings data, and handles
' keyboard movement between them. On load it sets up fixed lists, applies user rights to
' ChkDetails, and fills active schemes and the branches the current company may see, chosen by
' company code, the MULTYBRANCHCODE parameter and HeadOffice. F1 reloads either list, and Alt+1
' reloads branches with the default branch added. Enter moves focus from schemes to branches to
' LstRecdType. On the branch list, Enter also turns the checked schemes into the shared TCusCode
' list and builds a customer query text from it.
Imports System.Data.SqlClient
Imports System
Imports System.Drawing.Image
Imports System.Drawing.Bitmap


Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens, before the user can act, so every list below is filled before
    ''' the scheme list takes focus.
    ''' </summary>
    Private Sub frmSavingsAbstruct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim VCtrlTip As New ToolTip
        Me.Width = 1020
        Me.Height = 650
        KeyPreview = True
        SkTimer.Enabled = True
        ' ChkDetails is shown only when SKVisible allows SK13 for this user; when hidden it is
        ' also unchecked so a hidden option cannot stay on.
        If SKVisible("SK13", Val(UserCode)) = True Then
            ChkDetails.Visible = True
        Else
            ChkDetails.Checked = False
            ChkDetails.Visible = False
        End If
        ' Visibility and access are checked separately: a user who may see the box but lacks SK13
        ' access starts with it unchecked.
        If SKAccess("SK13", Val(UserCode)) = False Then
            ChkDetails.Checked = False
        End If
        With CboEqual
            .Items.Clear()
            .Items.Add("=")
            .Items.Add(">")
            .Items.Add(">=")
            .Items.Add("<")
            .Items.Add("<=")
            .Items.Add("<>")
            ' Defaults the comparison to "=", the first entry.
            .Text = .Items.Item(0)
        End With
        With LstRecdType
            .Items.Clear()
            ' Clear removes columns as well as items, so the single 550-wide column has to be
            ' added again before the rows.
            .Clear()
            .Columns.Add("", 550, HorizontalAlignment.Left)
            .Items.Add("ALL")
            .Items.Add("DIRECT")
            .Items.Add("HOUSE")
            .Items.Add("NEFT")
            .Items.Add("OTHER")
        End With
        VCtrlTip.SetToolTip(CboBranch, "Press  F1 --> Refresh")
        VCtrlTip.SetToolTip(CboScheme, "Press  F1 --> Refresh")
        ' Companies in this list see the branches named by the MULTYBRANCHCODE parameter; all
        ' others fall back to head-office rules.
        If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
              UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" _
              Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
            ' The parameter text is spliced into IN(...), so it must be a comma list of branch
            ' codes; when blank, Val(DefaultBranch) is used, e.g. "12" gives in(12).
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")
        Else
            If HeadOffice = False Then
                ' Outside head office only the branch whose row carries this compcode is listed;
                ' the "=" subquery needs exactly one such row.
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "ALL BRANCH NAME")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
            End If
        End If
        With CboAgentStaff
            .Items.Clear()
            ' The blank first entry lets the agent/staff choice be left empty.
            .Items.Add("")
            .Items.Add("AGENT")
            .Items.Add("STAFF")
        End With
        ' The padding keeps the first ten characters of this label as "ALL" plus spaces, the same
        ' test the branch Enter handler uses to skip a row.
        CboScheme = FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", MainCon, "ALL                 SCHEME NAME")
        ' TopItem scrolls each list to its first row; the count check avoids indexing an empty
        ' list.
        If CboBranch.Items.Count >= 1 Then CboBranch.TopItem = CboBranch.Items.Item(0)
        If CboScheme.Items.Count >= 1 Then CboScheme.TopItem = CboScheme.Items.Item(0)
        CboScheme.Focus()
    End Sub

    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        ' The scheme list is enlarged while it has focus and shrunk back to 77 in CboScheme_Leave.
        CboScheme.Height = 164
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter passes focus to the branch list; F1 reruns the load query so schemes changed elsewhere
    ''' appear.
    ''' </summary>
    Private Sub CboScheme_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboScheme.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            CboScheme = FillListView(CboScheme, 550, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N'", MainCon, "ALL                 SCHEME NAME")
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter builds the scheme filter and moves on, F1 reloads branches, and Alt+1 reloads them
    ''' with the default branch included.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            Dim ItemVal As String = ""
            ' Keys.Enter has the value 13, so this test always holds inside the Enter case.
            If e.KeyCode = 13 Then
                Dim i As Integer
                ' TCusCode is shared form state, rebuilt from scratch on each Enter.
                TCusCode = ""
                With CboScheme
                    For i = 0 To .Items.Count - 1
                        If .Items.Item(i).Checked Then
                            ' Rows whose first ten characters trim to "ALL" are skipped, so
                            ' checking only the ALL row leaves TCusCode empty.
                            If Trim(Mid(Trim(.Items.Item(i).Text), 1, 10)) <> "ALL" Then
                                ' The scheme code is the text after the first backtick, parsed
                                ' with Val; e.g. "GOLD `7" adds "7,". With no backtick InStr
                                ' returns 0 and the whole text is parsed.
                                TCusCode = TCusCode & Val(Trim(Mid(.Items.Item(i).Text, InStr(Trim(.Items.Item(i).Text), "`") + 1))) & ","
                            End If

                        End If
                    Next i
                End With
                ' The per-node table name SKSavTranPD plus Node_ID is passed to SKCLEAR before the
                ' queries below refer to it.
                SKCLEAR("SKSavTranPD" & Node_ID, RepTranCon)
                ItemVal = "select Max(RecDate) RecDate,SAVNO into  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " from " & TranDB & ".dbo.savtran WHERE ISNULL(de,'')<>'Y' GROUP BY SAVNO union select Max(RecDate) as RecDate,SAVNO from " & TranDB & ".dbo.savtranl WHERE ISNULL(de,'')<>'Y' GROUP BY SAVNO"
                ' No checked scheme, or only a single code parsing to zero ("0,"), both give the
                ' unfiltered customer query.
                If Trim(TCusCode) = "" Then
                    ItemVal = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                ElseIf Trim(TCusCode) = "0," Then
                    ItemVal = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                ElseIf Mid(Trim(TCusCode), Len(Trim(TCusCode)), 1) = "," Then
                    TCusCode = Mid(RTrim(TCusCode), 1, Len(RTrim(TCusCode)) - 1)
                    ItemVal = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDB & ".dbo.savmaster where isnull(de,'')<>'Y'  and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having schemecode in(" & Trim(TCusCode) & ") and isnull(closed,'')<>'Y') "
                Else
                    ItemVal = "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and cuscode in(select distinct cuscode from " & TranDB & ".dbo.savmaster where isnull(de,'')<>'Y' and savno in(select SavNo from  " & RepTranDB & ".Dbo.SKSavTranPD" & Node_ID & " group by savno having isnull(closed,'')<>'Y') "
                End If
                ' Every branch above leaves the outer cuscode IN( open, and this line closes it
                ' and adds the sort.
                ItemVal = ItemVal + ") Order By CusName"
                LstRecdType.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 rebuilds the branch list with the same company rules as form load.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
               UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or _
               UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "ALL BRANCH NAME")
            ElseIf UCase(Trim(compcode)) = "SRR18" Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "ALL BRANCH NAME")
            ElseIf UCase(Trim(compcode)) = "SRR88" Then
                ' This company gets all active branches with an empty label instead of "ALL BRANCH
                ' NAME".
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "ALL BRANCH NAME")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If

            End If
        ElseIf (e.KeyCode = Keys.D1 And e.Modifiers = Keys.Alt) Or (e.KeyCode = Keys.NumPad1 And e.Modifiers = Keys.Alt) Then
            ' Alt+1 (main or keypad digit) uses a company list without SRR18, so that company
            ' falls to the head-office rules here.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or _
              UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR19" _
              Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                ' Unlike load and F1, DefaultBranch is appended to the parameter list; e.g. "4,5"
                ' with default "12" gives in(4,5,12).
                CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), (Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) & "," & Val(DefaultBranch))) & ") ", MainCon, "ALL BRANCH NAME")
            Else
                If HeadOffice = False Then
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "ALL BRANCH NAME")
                Else
                    CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "ALL BRANCH NAME")
                End If
            End If
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' Only users outside head office must check a branch; focus is sent back, so leaving is
        ' blocked until one is checked.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
        Else
            BackColorSk(sender, 0)
        End If
    End Sub

    Private Sub CboScheme_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Leave
        ' Shrinks the list back to the height it had before CboScheme_Enter enlarged it.
        CboScheme.Height = 77
        BackColorSk(sender, 0)
    End Sub
End Class
