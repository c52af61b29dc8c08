' Keyboard and focus handling for the filter controls of the tagged-item report form. Each control
' calls BackColorSk with 1 when it gains focus and with 0 or 2 when it loses it. Enter moves focus
' along fixed chains that end at the view button: ChkDesigner to Chksummary to RadioAllTag to
' cmdView, CboBranch to CboBranchFrom to CboStockBranchTo to CmdView, and CboOrderNo to
' CboPCounter. F1 on the type list and the three branch boxes fills a pick list through
' FillListView. The type list reads from TranCon and the branch boxes read from MainCon.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

#Region "LOASTITEMACTIVE"

    Private Sub LstType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Enter
        BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Enter skips straight to cmdView without choosing anything else. F1 rebuilds the type list
    ''' from the database each time it is pressed.
    ''' </summary>
    Private Sub LstType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstType.KeyDown
        Dim strsql1 As String
        If e.KeyCode = Keys.Enter Then
            cmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The first five selects give one fixed name and code pair each, but only if BControl
            ' has at least one row. The last select adds every distinct Flag from Taged rows whose
            ' de is not 'Y', mapping the five known codes to the same names. UNION drops exact
            ' duplicate rows, so a Taged flag 'RE' merges with the fixed RECEIPT row. An unknown
            ' flag such as 'XX' shows with 'XX' as both name and code, and a null flag gives an
            ' empty name and code. The result is sorted by Name, so the empty entry sorts first.
            strsql1 = "select 'ASSEMBLING' Name,'AS' Code From BControl union select 'APPROVAL' Name,'IP' Code From BControl union select 'RECEIPT' Name,'RE' Code From BControl union select 'SALES RETURN' Name,'SR' Code From BControl union select 'PARTLY SALES' Name,'PS' Code From BControl union select Distinct (case when isnull(Flag,'')='RE' then 'RECEIPT' when isnull(Flag,'')='AS' then 'ASSEMBLING' when isnull(Flag,'')='IP' then 'APPROVAL' when isnull(Flag,'')='SR' then 'SALES RETURN' when isnull(Flag,'')='PS' then 'PARTLY SALES' else isnull(Flag,'') end) Name,isnull(Flag,'') Code from Taged where isnull(de,'')<>'Y' order by Name"
            ' FillListView returns the control, and the result is assigned back to LstType. The
            ' list is 290 wide and gets "ALL" as its last argument, where the branch boxes pass
            ' "".
            LstType = FillListView(LstType, 290, strsql1, TranCon, "ALL")
        End If
    End Sub
    Private Sub LstType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstType.SelectedIndexChanged

    End Sub

    Private Sub Chksummary_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chksummary.CheckedChanged

    End Sub

    Private Sub Chksummary_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chksummary.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter here goes to RadioAllTag rather than to cmdView. RadioAllTag then forwards a second
    ''' Enter to cmdView.
    ''' </summary>
    Private Sub Chksummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Chksummary.KeyDown
        If e.KeyCode = Keys.Enter Then RadioAllTag.Focus()
    End Sub

    Private Sub ChkDesigner_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.CheckedChanged

    End Sub

    Private Sub ChkDesigner_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Enter
        BackColorSk(sender, 1)

    End Sub

    ''' <summary>
    ''' ChkDesigner is the first control in its Enter chain.
    ''' </summary>
    Private Sub ChkDesigner_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDesigner.KeyDown
        If e.KeyCode = Keys.Enter Then
            Chksummary.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Check boxes and radio buttons pass 2 to BackColorSk on leave. The list and combo controls in
    ''' this file pass 0.
    ''' </summary>
    Private Sub ChkDesigner_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDesigner.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub Chksummary_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chksummary.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioAllTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.CheckedChanged

    End Sub

    Private Sub RadioAllTag_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' RadioAllTag, RadioNonTaged and RadioTaged all send Enter to cmdView, so any one of the three
    ''' can end the chain.
    ''' </summary>
    Private Sub RadioAllTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAllTag.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioAllTag_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAllTag.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioNonTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioNonTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioNonTaged.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioNonTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioNonTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioTaged_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioTaged.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioTaged_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioTaged.Leave
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' The HUID radio buttons follow the same enter, leave and Enter-to-cmdView pattern as the tag
    ''' radio buttons.
    ''' </summary>
    Private Sub RadioHUIDAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUIDAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUIDAll.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioHUIDAll_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUIDAll.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioHUID.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub RadioWOHUID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub RadioWOHUID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOHUID.KeyDown
        If e.KeyCode = Keys.Enter Then cmdView.Focus()
    End Sub

    Private Sub RadioWOHUID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOHUID.Leave
        BackColorSk(sender, 2)
    End Sub

    Private Sub CboOrderNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' CboOrderNo only moves focus on Enter. It has no F1 pick list in this file.
    ''' </summary>
    Private Sub CboOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then CboPCounter.Focus()

    End Sub

    Private Sub CboOrderNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter moves to CboBranchFrom. F1 fills the box from MainCon with a list 550 wide.
    ''' </summary>
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranchFrom.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' If the DEFAULTBRANCHCODE parameter trims and converts to 0, the query lists active
            ' branches alphabetically. Val also gives 0 for non-numeric text, so that takes the
            ' same path. Any other value splits the list into the default branch tagged Rno 1 and
            ' all other active branches tagged Rno 2, ordered only by Rno. For example, a value of
            ' 3 puts branch 3 first, and the rest follow in no guaranteed order. A null active
            ' counts as active. IIf evaluates both string arguments, so the parameter is read
            ' three times on each F1.
            CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

        End If

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub

    Private Sub CboBranchFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchFrom.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' CboBranchFrom is the middle of the branch chain. Enter moves on to CboStockBranchTo.
    ''' </summary>
    Private Sub CboBranchFrom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchFrom.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboStockBranchTo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The query text is copied separately in CboBranch, CboBranchFrom and
            ' CboStockBranchTo. Editing one copy leaves the other two unchanged.
            CboBranchFrom = FillListView(CboBranchFrom, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

        End If
    End Sub

    Private Sub CboBranchFrom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchFrom.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranchFrom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchFrom.SelectedIndexChanged

    End Sub

    Private Sub CboStockBranchTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockBranchTo.Enter
        BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Enter on the last branch box goes to CmdView.
    ''' </summary>
    Private Sub CboStockBranchTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboStockBranchTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' This is the same default-branch-first query as the other two branch boxes, read from
            ' MainCon.
            CboStockBranchTo = FillListView(CboStockBranchTo, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")

        End If
    End Sub

    Private Sub CboStockBranchTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboStockBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboPCounter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' On entry the product list grows to height 216 and its first column to width 550. Columns(0)
    ''' throws if the list has no columns. Nothing in this file shrinks the list again on leave.
    ''' </summary>
    Private Sub LstProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Enter
        BackColorSk(sender, 1)
        LstProName.Height = 216
        LstProName.Columns(0).Width = 550
    End Sub


#End Region
End Class
