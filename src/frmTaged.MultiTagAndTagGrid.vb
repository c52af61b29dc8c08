' Handles keyboard and mouse actions on the tag grid for reprinting tags and deleting them.
' Double-click or D loads the current row's TagID into the tag boxes, and D then prints it through
' the TxtBarTagNo_KeyDown handler. F3 opens FrmBarcodeBulk, then prints every row marked Sele =
' "Y" in MainForm.MsfTaged. For listed company codes, reprinting first asks for a password checked
' against the TAGPRINTWASTAGEPASSWORD parameter. Delete passes the row's TagID to CmdDelete_Click,
' but only when DeleteCnt is above zero.
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub DataProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataProduct.KeyPress
        ' Marking every keypress handled keeps the user from typing into DataProduct.
        e.Handled = True
    End Sub
    Private Sub ChkMultyTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMultyTag.CheckedChanged

    End Sub
    Private Sub ChkMultyTag_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMultyTag.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtGrsWt.Focus()
        End If
    End Sub
    Private Sub MsfTaged_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTaged.DoubleClick
        ' Appending "" turns a null cell into an empty string before Trim.
        TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
        TxtTagNo.Focus()
        ' Queues an F1 keystroke for the tag-number box, which now has focus, so its F1 action
        ' runs for the chosen tag.
        SendKeys.Send("{F1}")
    End Sub
    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        Select Case e.KeyCode
            Case Keys.D
                TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
                TxtBarTagNo.Text = TxtTagNo.Text
                If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRR83" Or Trim(UCase(compcode)) = "SRRL0" Then
                    ' Finds the tag only if it is not marked deleted (de <> 'Y') and has no IDate.
                    ' Apostrophes in the tag number are doubled so they fit inside the SQL string.
                    Dim SSql As String = "Select (Select Top 1 Metal from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(select Top 1 ProCode from " & MAINDB & ".dbo.SubProduct with (nolock) where subcode=t.subcode)) Metals, * from Taged T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'"
                    Dim Dr As SqlClient.SqlDataReader
                    Dr = SKDATA(SSql, TranCon)
                    ' The reader is read once just to see whether a row exists. It is closed
                    ' before the dialog opens, so it is not held open while the user types.
                    Dim TagFound As Boolean = Dr.Read
                    Dr.Close()
                    ' For these company codes, a password is asked for only when the tag matched
                    ' the query. Otherwise printing goes ahead without one.
                    If TagFound Then
                        MsgMessage = "Enter the Password for Dublicate Tag Print"
                        MsgTitle = "S.Solsatro"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        msgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = ""
                        ' The entry and the stored parameter are both upper-cased before
                        ' comparing, so case does not matter. Any mismatch stops the print.
                        If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("TAGPRINTWASTAGEPASSWORD", "PARAMTEXT")) Then
                            MsgBox("Invalid Password")
                            Exit Sub
                        End If
                    End If

                End If
                ' Printing reuses the barcode box's key handler, passing the shared E1 event args.
                TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
                TxtBarTagNo.Text = ""
            Case Keys.F3  'Multy Tag Printout
                ' The dialog's default button is No, so pressing Enter cancels the bulk print.
                If MsgBox("Are You Print Multy Barcode", vbCritical + vbDefaultButton2 + vbYesNo, "S.Solsatro") = vbNo Then Exit Sub
                ' Only for this company code, answering Yes switches to sticker mode and resets
                ' PrintCol to zero.
                If UCase(Trim(compcode)) = "SRRD9" Then
                    If MsgBox("Vessels Print", vbQuestion + vbDefaultButton2 + vbYesNo, "S.Solsatro") = vbYes Then
                        ChkMultySticker.Checked = True
                        PrintCol = 0
                    End If
                End If
                ' Unlike the single print, the bulk print asks these company codes for the
                ' password every time, without looking up the tag first.
                If Trim(UCase(compcode)) = "SRRA4" Or Trim(UCase(compcode)) = "SRRE8" Or Trim(UCase(compcode)) = "SRRH0" Or Trim(UCase(compcode)) = "SRRI0" Or Trim(UCase(compcode)) = "SRRC8" Or Trim(UCase(compcode)) = "SRR83" Or Trim(UCase(compcode)) = "SRRL0" Then
                    MsgMessage = "Enter the Password for Dublicate Tag Print"
                    MsgTitle = "S.Solsatro"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    msgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("TAGPRINTWASTAGEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
                FrmBarcodeBulk.ShowDialog()
                MsfTagedShow = MainForm.MsfTaged
                With MsfTagedShow
                    ' Scans the grid from row 1 to the last row.
                    For I = 1 To .Rows.Count - 1
                        If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                            TxtTagNo.Text = Trim(.Item(I, "TagID") & "")
                            TxtBarTagNo.Text = TxtTagNo.Text
                            TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
                            ' The nested empty loops only spin, making a pause between one print
                            ' and the next.
                            For J = 1 To 500
                                For K = 1 To 1000000
                                Next
                            Next
                            TxtBarTagNo.Text = ""
                        End If
                            ' A part-filled sticker row is flushed while handling the last
                            ' grid row, whether or not that row is selected.
                            If ChkMultySticker.Checked = True And I = .Rows.Count - 1 Then
                                If PrintCol > 0 Then

                                    ' Writes "P1" to end the pending label, closes file 1 and
                                    ' resets the sticker column count.
                                    PrintLine(1, "P1")
                                    FileClose(1)
                                    PrintCol = 0
                                    ' The batch file is created only if it is missing. It sends
                                    ' BarCode.txt to the PRN device and exits.
                                    If Dir(SKCurDir & "\BarCode.Bat") = "" Then
                                        FileOpen(1, SKCurDir & "\BarCode.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                                        PrintLine(1, "type """ & SKCurDir & "\BarCode.txt"">Prn")
                                        PrintLine(1, "Exit")
                                        FileClose(1)
                                    End If
                                    ' Runs the batch file in a minimized window.
                                    Call Shell("""" & SKCurDir & "\BarCode.Bat""", AppWinStyle.MinimizedFocus)

                                End If

                            End If
                    Next
                End With
            Case Keys.Delete
                ' A DeleteCnt of zero or less blocks deleting.
                If DeleteCnt <= 0 Then
                    MsgBox("You Are Not Authorised for Delete")
                    Exit Sub
                End If
                TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
                ' Calls the delete button's click handler with the shared SKClick args, acting on
                ' the TagID just placed in TxtTagNo.
                CmdDelete_Click(CmdDelete, SKClick)
        End Select
    End Sub

End Class
