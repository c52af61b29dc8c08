' Drives keyboard entry through the silver rate, agent and collection type fields of the new
' savings form. Enter and Leave handlers call BackColorSk with 1 and 0, so each field is flagged
' while it has focus. F1 fills the rate from bullion or reloads the agent list. Enter on the agent
' either moves focus to the collection type or sets it to MONTHLY and runs its Enter logic
' directly. That logic uses the company code and the scheme number in CboScheme to decide which
' panel to open: FrameSelfClose or FrameColl.
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub TxtSRate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRate.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtSRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSRate.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 overwrites any typed rate. Val turns a non-numeric parameter value into 0 instead
            ' of raising an error.
            TxtSRate.Text = bullion(Format(DtpRecDate.Value, "dd/MMM/yyyy"), Val(SKPARAMCONTROL("SAVINGSILVERRATEPURITY", "PARAMDOUBLE")), "S")
        End If
    End Sub

    Private Sub TxtSRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSRate.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAgent.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboAgent.KeyDown
        Dim STR1 As String
        If e.KeyCode = Keys.F1 Then
            STR1 = ""
            ' isnull maps a NULL de flag to empty, so only rows explicitly marked 'Y' are dropped.
            STR1 = "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' "
            If ChkBranch.Checked = True Then
                ' The branch number is the text after the first backtick in CboBranch. For
                ' "Main`3", InStr gives 5, Mid from 6 gives "3", and Val gives 3. With no
                ' backtick, InStr gives 0 and Mid returns the whole text, so "Main" gives 0. The
                ' filter keeps agents linked to customers of operators who are not deleted or
                ' retired and who hold an open department row in that branch.
                STR1 = STR1 & " and isnull(AgentCode,0) in(Select AgentCode from Customer where CusCode in(select CusCode from Operator where isnull(de,'')<>'Y' AND ISNULL(Retd,'')<>'Y' and isnull(Oper_Code,0) in (Select distinct Oper_Code from OperDepartMent where Branch in(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ")  and isnull(EndDate,'')='' and isnull(De,'')<>'Y')))"
            End If
            STR1 = STR1 & " order by AgentName"
            ' The filled combo is assigned back to cboAgent. Focus returns there so the user can
            ' pick from the new list.
            cboAgent = FillComboBox(cboAgent, STR1, MainCon, "")
            cboAgent.Focus()
        ElseIf e.KeyCode = Keys.Enter Then
            ' When cbohome is YES, the agent text must end in a nonzero code after a backtick.
            ' "Name`12" passes, while "Name`0" or a bare name gives 0 and is rejected, leaving
            ' focus on the agent field.
            If UCase(Trim(cbohome.Text)) = "YES" And Val(Mid(cboAgent.Text, InStr(Trim(cboAgent.Text), "`") + 1)) = 0 Then
                MsgBox("Invalid AgentName")
                Exit Sub
            End If

            ' In all three company groups the collection type is forced to MONTHLY and the
            ' collection type handler is called directly with E1. The user therefore skips that
            ' field, but the handler acts only when the passed KeyCode is Enter.
            If UCase(Trim(compcode)) = "SRR95" Or UCase(Trim(compcode)) = "SRR96" Or UCase(Trim(compcode)) = "SRR97" Or UCase(Trim(compcode)) = "SRRAJ" Or UCase(Trim(compcode)) = "SRRAS" Or UCase(Trim(compcode)) = "SRR99" Or UCase(Trim(compcode)) = "SRRAA" Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRRAT" Then
                cbocollectiontype.Text = "MONTHLY"
                cbocollectiontype_KeyDown(cbocollectiontype, E1)
            ElseIf UCase(Trim(compcode)) = "SRR52" Then
                cbocollectiontype.Text = "MONTHLY"
                cbocollectiontype_KeyDown(cbocollectiontype, E1)
            ElseIf UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                cbocollectiontype.Text = "MONTHLY"
                cbocollectiontype_KeyDown(cbocollectiontype, E1)
            Else
                ' For other companies the user chooses the collection type.
                cbocollectiontype.Focus()
            End If
        End If
    End Sub

    Private Sub cbocollectiontype_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbocollectiontype.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cbocollectiontype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbocollectiontype.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty collection type stops here, and neither panel is shown.
            If Trim(cbocollectiontype.Text) = "" Then MsgBox("Select Collection Type") : Exit Sub
            ' The scheme number is parsed after the backtick in CboScheme, the same way as the
            ' branch. For SRR52 only scheme 4 opens FrameSelfClose.
            If UCase(Trim(compcode)) = "SRR52" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 4 Then
                ' The panel is given a fixed position and size. Refresh redraws it before emps
                ' runs, and focus then goes to TxtPieces.
                Dim frmSavcls As Panel = FrameSelfClose
                frmSavcls.Visible = True
                frmSavcls.Top = 83
                frmSavcls.Left = 5
                frmSavcls.Height = 279
                frmSavcls.Width = 780
                frmSavcls.Refresh()
                emps()
                TxtPieces.Focus()
            ElseIf (UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8") And _
              (Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 10 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 15 Or Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 17) Then
                ' Same panel setup as above, for schemes 10, 15 or 17 under these five company
                ' codes. Focus goes to TxtBillNo instead of TxtPieces.
                Dim frmSavcls As Panel = FrameSelfClose
                frmSavcls.Visible = True
                frmSavcls.Top = 83
                frmSavcls.Left = 5
                frmSavcls.Height = 279
                frmSavcls.Width = 780
                frmSavcls.Refresh()
                emps()
                TxtBillNo.Focus()
            ElseIf (UCase(Trim(compcode)) = "SRRAQ" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRAR" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Or (UCase(Trim(compcode)) = "SRRA0" And Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) = 2) Then
                ' Scheme 2 under any of these three company codes opens the same panel, with focus
                ' on TxtPieces.
                Dim frmSavcls As Panel = FrameSelfClose
                frmSavcls.Visible = True
                frmSavcls.Top = 83
                frmSavcls.Left = 5
                frmSavcls.Height = 279
                frmSavcls.Width = 780
                frmSavcls.Refresh()
                emps()
                TxtPieces.Focus()
            Else
                ' Every other combination opens FrameColl and leaves FrameSelfClose as it was.
                FrameColl.Visible = True
                TxtCloseSavNo.Focus()
            End If
        End If
    End Sub

    Private Sub cmdPictureUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPictureUpdate.Click
        ' The button only shows this message and changes nothing.
        MsgBox("This Option Invalid")
        Exit Sub
    End Sub

    Private Sub cboDubSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDubSavNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub cboDubSavNo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDubSavNo.MouseHover
        ' The hover tooltip lists the function keys used on the duplicate savings number field.
        StrToolTip.SetToolTip(cboDubSavNo, "[F1] REFRESH  [F2] DUPLICATE PASSBOOK ISSUE  [F3] PRINT  [F6] MATURITY DATE RELEASE  [F7] AGENT CODE UPDATE")
    End Sub

End Class
