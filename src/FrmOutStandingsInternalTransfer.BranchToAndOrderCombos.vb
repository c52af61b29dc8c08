' Highlights and navigates the branch, collection and order combo boxes of the internal transfer
' form. Each Enter handler calls BackColorSk with 1 and each Leave handler with 0, so the focused
' combo is marked while it is active. Pressing Enter moves focus along fixed chains: branch-to
' goes to order number, which goes to remarks, and collection-to goes to party. Pressing F1 in the
' branch-to combo refills its list from the database through conset.FillComboBox.
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub TxtChqNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtChqNo.TextChanged

    End Sub

    Private Sub TxtSlipNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSlipNo.TextChanged

    End Sub

    Private Sub CboBranchTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Enter
        ' The 1 passed here is paired with the 0 in the Leave handler.
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranchTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranchTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.CboOrderNo.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' The query returns only the branch linked to this workstation's cash counter (matched
            ' on conset.Node_ID), leaving out branches or counters whose Active flag is 'N'.
            ' Single quotes in the node ID are doubled before it is put into the SQL text. The
            ' returned combo replaces the field.
            CboBranchTo = conset.FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")

        End If
    End Sub

    Private Sub CboBranchTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranchTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCollTo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCollTo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCollTo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCollTo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Text that is empty or only spaces blocks Enter, so focus stays here until something
            ' is entered.
            If Trim(Me.CboCollTo.Text) = "" Then
                MsgBox("Invalid Selection")
                Exit Sub
            End If
            Me.CmbParty.Focus()
        End If
    End Sub

    Private Sub CboCollTo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCollTo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCollTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboCollTo.SelectedIndexChanged

    End Sub
    Private Sub CboOrderNo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOrderNo.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboOrderNo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboOrderNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Unlike the collection combo, the order number is not checked before focus moves on.
            Me.TxtRemarks.Focus()
        End If
    End Sub


    Private Sub CboOrderNo_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOrderNo.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboOrderNo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboOrderNo.SelectedIndexChanged

    End Sub

End Class
