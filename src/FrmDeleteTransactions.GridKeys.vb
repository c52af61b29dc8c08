' Handles keyboard shortcuts on the Msf grid of a transaction-deletion form: printing, Excel
' export, marking rows for deletion, and password-gated bulk delete or renumbering. Marking works
' through the "Allow" column: rows holding "N" are locked, and marking or clearing one row spreads
' to every other unlocked row with the same BillNo, after which Calc is called. F3 and F11 compare
' the text entered in FrmMsgBox, read back through conset.MsgReturn, with a stored parameter from
' conset.SKPARAMCONTROL, then ask for confirmation before acting.
Partial Public Class FrmDeleteTransactions
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim MemTit, TitBra As String
            MemTit = ""
            TitBra = ""
            If Trim(CboBranch.Text) <> "" Then
                ' Only the part before the first backtick names the branch, e.g. "MAIN`01" gives
                ' InStr 5, so Mid takes 4 characters, "MAIN".
                If InStr(Trim(CboBranch.Text), "`") > 0 Then
                    TitBra = Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1))
                Else
                    TitBra = Trim(CboBranch.Text)
                End If
            Else
                TitBra = "ALL BRANCH"
            End If
            MemTit = "SALES SUMMARY [" & TitBra & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The four flag values are combined with Or into one bitmask, 29.
            Msf.PrintGrid("SALESSUMMARY", 1 Or 4 Or 8 Or 16, MemTit, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            'Excel Export
            Dim xlApp
            Dim FilNam As String
            Dim ssd As New SaveFileDialog
            FilNam = ""
            ssd.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves FilNam empty, so the check below reports an invalid
            ' file and stops.
            If ssd.ShowDialog() = DialogResult.OK Then
                FilNam = ssd.FileName
            End If
            ssd.Dispose()
            If Trim(FilNam) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before Excel is started, so it exists even when Excel cannot be
            ' opened.
            Msf.SaveExcel(FilNam, "SALESSUMMARY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            xlApp = StartExcel()
            ' StartExcel yields Nothing when no Excel instance could be created.
            If (xlApp Is Nothing) Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
            Else
                xlApp.Workbooks.Open(FilNam)
                xlApp.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the found-data state and returns focus to the start date.
            DataFind = False
            EntMode = 1
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.Space Then
            Dim i As Integer = 0
            With Msf
                ' Space toggles the current row: "N" is refused, "Y" is cleared, anything else
                ' becomes "Y".
                If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then
                    MsgBox("Not Allowed")
                    Exit Sub
                End If
                If UCase(Trim(.Item(.Row, "Allow") & "")) = "Y" Then
                    .Item(.Row, "Allow") = ""
                    For i = 1 To .Rows.Count - 1
                        ' Row 0 is the header, so the scan starts at 1; BillNo is trimmed and
                        ' upper-cased, so " b12" and "B12" count as one bill and change together.
                        If UCase(Trim(.Item(i, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(i, "Allow") & "")) <> "N" Then
                            .Item(i, "Allow") = ""
                        End If
                    Next
                Else
                    .Item(.Row, "Allow") = "Y"
                    For i = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(i, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(i, "Allow") & "")) <> "N" Then
                            .Item(i, "Allow") = "Y"
                        End If
                    Next
                End If
                ' Calc runs after every change to the marks.
                Calc()
            End With
        ElseIf e.KeyCode = Keys.A AndAlso e.Modifiers = Keys.Control Then
            Dim j As Integer
            Dim K As Integer = 0
            With Msf
                For j = 1 To .Rows.Count - 1
                    ' Ctrl+A moves the grid's current row through every data row, so the selection
                    ' ends on the last row.
                    .Row = j
                    If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then
                    Else
                        .Item(.Row, "Allow") = "Y"
                        For K = 1 To .Rows.Count - 1
                            If UCase(Trim(.Item(K, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(K, "Allow") & "")) <> "N" Then
                                .Item(K, "Allow") = "Y"
                            End If
                        Next
                    End If
                Next
                Calc()
            End With
        ElseIf e.KeyCode = Keys.R AndAlso e.Modifiers = Keys.Control Then
            Dim j As Integer
            Dim K As Integer = 0
            With Msf
                For j = 1 To .Rows.Count - 1
                    ' Ctrl+R mirrors Ctrl+A but clears marks, leaving "N" rows untouched.
                    .Row = j
                    If UCase(Trim(.Item(.Row, "Allow") & "")) = "N" Then
                    Else
                        .Item(.Row, "Allow") = ""
                        For K = 1 To .Rows.Count - 1
                            If UCase(Trim(.Item(K, "BillNo") & "")) = UCase(Trim(.Item(.Row, "BillNo") & "")) And UCase(Trim(.Item(K, "Allow") & "")) <> "N" Then
                                .Item(K, "Allow") = ""
                            End If
                        Next
                    End If
                Next
                Calc()
            End With
        ElseIf e.KeyCode = Keys.F3 Then
            conset.MsgMessage = "Enter the Password"
            conset.MsgTitle = "R.Anand"
            ' The password mask is set only for this dialog and removed afterwards, because
            ' FrmMsgBox is shared with other prompts.
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            conset.MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Both sides are upper-cased, so the match ignores case; only the typed input is
            ' trimmed.
            If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("BULKDELETEPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            ' DefaultButton2 makes No the default, so pressing Enter does not confirm.
            If MsgBox("Are You Confirm Delete", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ' DATADELETE runs only when DATACheck returns True, and the grid is then reloaded
                ' through CmdView_Click.
                If DATACheck() = True Then
                    DATADELETE()
                    CmdView_Click(CmdView, SKClick)
                End If
            End If
        ElseIf e.KeyCode = Keys.F11 Then
            conset.MsgMessage = "Enter the Password"
            conset.MsgTitle = "R.Anand"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            conset.MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            ' Renumbering uses its own stored password, separate from the delete password.
            If UCase(Trim(conset.MsgReturn)) <> UCase(conset.SKPARAMCONTROL("RENUMBERPASSWORD", "PARAMTEXT")) Then
                MsgBox("Invalid Password")
                Exit Sub
            End If
            If MsgBox("Are You Confirm ReSet", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                ReSetNo()
            End If
        End If
    End Sub

End Class
