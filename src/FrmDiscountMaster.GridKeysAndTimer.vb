' Soft-deletes the selected discount record when Delete is pressed on the grid, after a
' confirmation prompt. A timer ends the program once the main form's from-date passes its to-date.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode <> Keys.Delete Then Exit Sub
        If MsgBox("Are You Confirm Delete", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or vbDefaultButton2, "Discount Desk") = MsgBoxResult.No Then Exit Sub

        With Msf
            ' Rows without a positive Rno, such as a blank row, are skipped, but only after the
            ' prompt.
            If Val(Trim(.Item(.Row, "Rno") & "")) <= 0 Then Exit Sub
            Dim STR = "Update DiscMaster set de='Y',destaff='" & Replace(Trim(frmSKSUNMAIN.lblusercode.Text), "'", "''") & "',dedated='" & Now.ToString("dd/MMM/yyyy") & "',detime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where rno=" & Val(Trim(.Item(.Row, "Rno") & ""))
            ' The grid row is removed only when the update succeeds, so the grid and the table
            ' stay in step.
            If SKCREATE(STR, MainCon) = True Then
                .Rows.Remove(.Row)
            Else
                MsgBox("Fail Kindly Retry")
            End If
        End With
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is stopped first so that later ticks don't show the message again before
            ' End exits.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If

    End Sub


End Class
