' Moves data entry along the exchange form's MD fields with the Enter key: weight, then amount,
' then the CboOld combo. Each Enter calls Calc before focus moves on. From the amount box it also
' refills CboOld with the sub-products tied to the metal named in CboMetal. Entering either box
' calls BackColorSk with 1, and leaving calls it with 0.
Partial Public Class FrmExchanging
    Inherits System.Windows.Forms.Form

    Private Sub TxtDiff_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiff.TextChanged

    End Sub

    Private Sub TxtMDAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMDAmount.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMDAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMDAmount.KeyDown
        If e.KeyCode = Keys.Enter Then
            Calc()
            ' Trims the metal name and doubles its single quotes before placing it in the SQL. The
            ' isnull check drops only rows whose Active is 'N', so a null Active still counts.
            ' Rows are ordered by Name.
            CboOld = FillComboBox1(CboOld, "Select SubProName Name,SubCode Code From SubProduct where isnull(Active,'')<>'N' and Procode in(Select Procode from Product where Metal=(select top 1 MetalCode from " & MAINDB & ".dbo.Metal where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "'))  order by Name", MainCon, "", 1)
            CboOld.Focus()
        End If
    End Sub

    Private Sub TxtMDAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMDAmount.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMDAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMDAmount.TextChanged

    End Sub

    Private Sub TxtMDWt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMDWt.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtMDWt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMDWt.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Calc runs first, so it has finished before the amount box gets focus.
            Calc()
            TxtMDAmount.Focus()
        End If
    End Sub

    Private Sub TxtMDWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMDWt.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtMDWt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMDWt.TextChanged

    End Sub

    Private Sub CmbParty_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbParty.SelectedIndexChanged

    End Sub

End Class
