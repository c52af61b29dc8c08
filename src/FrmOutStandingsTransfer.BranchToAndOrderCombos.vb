' Manages keyboard flow and highlighting for the branch-to, collection-to and order-number combo
' boxes: Enter moves focus to the next input, and each box calls BackColorSk with 1 on Enter and 0
' on Leave. Pressing F1 on the branch-to box reloads its list from the Branch table.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtChqNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.TextChanged

    End Sub

    Private Sub TxtSlipNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSlipNo.TextChanged

    End Sub

    Private Sub CboBranchTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchTo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchTo.KeyDown
        ' Enter moves on to the order number, so the branch list is loaded only when F1 is
        ' pressed.
        If e.KeyCode = Keys.Enter Then CboOrderNo.Focus()
        ' Lists active branches (a null active flag counts as active), sorted by name. It leaves
        ' out the source branch, whose code is the number after the backtick in CboBranch (for
        ' example, "Main`12" gives 12). It also leaves out the MULTYBRANCHCODE list, or the
        ' default branch when that parameter is blank. The filled combo returned by FillComboBox1
        ' is assigned back to CboBranchTo.
        If e.KeyCode = Keys.F1 Then CboBranchTo = conset.FillComboBox1(CboBranchTo, "SELECT BRANCH NAME,BRANCHCODE CODE from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BRANCHCODE NOT IN(" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & ") and BranchCode not in(" & IIf(Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ORDER BY NAME", conset.MainCon, "", 1)
    End Sub

    Private Sub CboBranchTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranchTo.Leave
        Call BackColorSk(sender, 0)
    End Sub


    Private Sub CboCollTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollTo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboCollTo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCollTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Blank text shows a message and keeps focus here instead of moving on to the party
            ' box.
            If Trim(CboCollTo.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            CmbParty.Focus()
        End If
    End Sub

    Private Sub CboCollTo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollTo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboCollTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCollTo.SelectedIndexChanged

    End Sub

    Private Sub CboOrderNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Enter
        Call BackColorSk(sender, 1)
    End Sub

    Private Sub CboOrderNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        ' Enter moves from the order number to the remarks box.
        If e.KeyCode = Keys.Enter Then TxtRemarks.Focus()
    End Sub

    Private Sub CboOrderNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.Leave
        Call BackColorSk(sender, 0)
    End Sub

    Private Sub CboOrderNo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboOrderNo.SelectedIndexChanged

    End Sub
End Class
