' Handles keys for the return grid and the sub-product combo. Delete removes the current MsfSR row
' and every LstPurStone entry whose subitems 22 and 36 match that row's columns 1 and 59. Escape
' hands the key to TxtEstNos's handler.
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub MsfSR_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSR.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Walks backwards so RemoveAt does not shift entries not yet checked.
            For K As Integer = LstPurStone.Items.Count - 1 To 0 Step -1
                If LstPurStone.Items.Item(K).SubItems(22).Text = Trim(MsfSR.Item(MsfSR.Row, 1) & "") And LstPurStone.Items.Item(K).SubItems(36).Text = Trim(MsfSR.Item(MsfSR.Row, 59) & "") Then
                    LstPurStone.Items.RemoveAt(K)
                End If
            Next
            MsfSR.Rows.Remove(MsfSR.Row)
        ElseIf e.KeyCode = Keys.Escape Then
            TxtEstNos.Focus()
            TxtEstNos_KeyDown(TxtEstNos, e)
        End If
    End Sub

    Private Sub CboSubProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSubProduct.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdSR.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads names whose Active is not 'N', with null counted as active, and F4 opens
            ' the list.
            CboSubProduct = FillComboBoxNormal(CboSubProduct, "Select SubProName Name from SubProduct with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
            SendKeys.Send("{F4}")
        End If
    End Sub

    Private Sub TxtEstNos_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtEstNos.Enter
        BackColorSk(sender, 1)
    End Sub
End Class
