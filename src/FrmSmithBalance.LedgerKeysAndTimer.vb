' Handles keys on the ledger picker, the exit button and a timer tick. On Enter, a ledger entry is
' accepted either as "ALL" or as a numeric code that must exist in AcHeadMaster on TranCon. A
' valid code is then looked up in Customer on MainCon before focus moves on. Every query reuses
' the shared MainForm.StrSql command and MainForm.RSS reader.
Partial Public Class FrmSmithBalance
    Inherits System.Windows.Forms.Form

    Private Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "ALL" skips code validation and goes straight to the from-date.
            If Trim(CmbLedger.Text) = "ALL" Then
                DtpFrDate.Focus()
            ElseIf Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbLedger.Focus()
            Else
                ''CHECKING ACHEAD MaSTER TABLE FOR LEDGER CODE
                MainForm.StrSql = New SqlClient.SqlCommand("select * from AcHeadMaster where cuscode=@cuscode", TranCon)
                MainForm.StrSql.Parameters.AddWithValue("@cuscode", Val((Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1)))))
                ' Open throws on an already open connection, so it is closed first.
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' No row means an unknown account head, and the Customer lookup is skipped.
                If MainForm.RSS.Read = False Then
                    MsgBox("Party Name Invalid")
                    CmbLedger.Focus()
                    Exit Sub
                End If
                ''CHECKING CUSTOMER TABLE
                MainForm.StrSql = New SqlClient.SqlCommand("select * from Customer where cuscode=@cuscode", MainCon)
                MainForm.StrSql.Parameters.AddWithValue("@cuscode", Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))))
                If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ChkCategoryWiseOld.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            FillPartys()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpFrDate.Value Then
            ' Disabled first so further ticks don't raise more messages before End terminates the
            ' application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
