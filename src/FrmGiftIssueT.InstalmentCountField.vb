' Pressing Enter in the instalment-count box fills the savings-number list with open, undeleted
' savings of the chosen branch that have no live gift entry at that instalment count. Focus then
' moves to that list, or back to the scheme box if nothing matched. Leaving the box resets its
' colour through BackColorSk.
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    Private Sub TxtNoIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtNoIns.KeyDown
        If e.KeyCode = 13 Then
            Dim DrSch As SqlClient.SqlDataReader
            ' When SchemeSelect is True, no query runs and focus goes straight to the scheme box.
            If SchemeSelect = True Then
                CboScheme.Focus()
                Exit Sub
            ElseIf UCase(Trim(compcode)) = "SRRD9" Then
                ' The branch number is read after the first backtick, so "Main`3" gives 3. This
                ' company code also limits savings to scheme 7.
                DrSch = SKDATA("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and SchemeCode in(7) and isnull(de,'')<>'Y' and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & " and isnull(SavNo,'') not in(Select distinct SavNo from GiftTrans where isnull(de,'')<>'Y' and isnull(No_Ins,0)=" & Val(TxtNoIns.Text) & ") order by SavNo", TranCon)
            Else
                DrSch = SKDATA("select Distinct SavNo from SavMaster where isnull(closed,'')<>'Y' and isnull(de,'')<>'Y' and Branch=" & Val(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)) & " and isnull(SavNo,'') not in(Select distinct SavNo from GiftTrans where isnull(de,'')<>'Y' and isnull(No_Ins,0)=" & Val(TxtNoIns.Text) & ") order by SavNo", TranCon)
            End If
            ' R counts only the non-null SavNo values that get added, and it decides the empty
            ' case below.
            R = 0 : CboSavNo.Items.Clear()
            Do While DrSch.Read
                If DrSch!SavNo Is DBNull.Value = False Then
                    CboSavNo.Items.Add(DrSch!SavNo) : R = R + 1
                End If
            Loop
            DrSch.Close()
            If R = 0 Then
                MsgBox("No Savings Found") : CboScheme.Focus() : Exit Sub
            Else
                CboSavNo.Focus()
            End If
        End If
    End Sub

    Private Sub TxtNoIns_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtNoIns.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub TxtNoIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
End Class
