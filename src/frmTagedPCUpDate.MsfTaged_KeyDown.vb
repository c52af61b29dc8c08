' Handles key presses on the tagged-item grid: D prints the current row's tag, F3 prints every row
' marked in a bulk selection, and Delete removes the current row's tag. Printing goes through the
' barcode box's key handler: a TagID is loaded into TxtBarTagNo, TxtBarTagNo_KeyDown is called,
' and then the box is cleared. For the listed company codes, printing first asks for a password
' through FrmMsgBox and compares it with a stored parameter text, ignoring case.
Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Private Sub MsfTaged_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTaged.KeyDown
        If e.KeyCode = Keys.D Then
            TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
            TxtBarTagNo.Text = TxtTagNo.Text
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
            Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                ' The password prompt for D appears only when the tag is in TagedPC, is not marked
                ' de='Y' and has an empty IDate. If no such row is found, the tag prints without
                ' asking. Single quotes in the tag number are doubled inside the query.
                Dim s As SqlClient.SqlDataReader = SKDATA("Select (Select Top 1 Metal from " & MAINDB & ".Dbo.Product where ProCode=(select Top 1 ProCode from " & MAINDB & ".dbo.Subproduct where subcode=t.subcode)) Metals, * from TagedPC T where isnull(de,'')<>'Y' and isnull(IDate,'')='' and TagId='" & Replace(Trim(TxtBarTagNo.Text), "'", "''") & "'", TranCon)
                Dim Found As Boolean = s.Read
                s.Close()
                If Found Then
                    MsgMessage = "Enter the Password for Dublicate Tag Print"
                    MsgTitle = "Jewel Manager"
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    ' The masking character is reset so that later FrmMsgBox prompts show typed
                    ' text.
                    FrmMsgBox.TxtInput.PasswordChar = ""
                    ' On a mismatch the sub exits before anything is printed. Only the typed input
                    ' is trimmed, while both sides are upper-cased.
                    If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("DUPLICATETAGPRINTPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password")
                        Exit Sub
                    End If
                End If
            End If
            TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
            TxtBarTagNo.Text = ""
        ElseIf e.KeyCode = Keys.F3 Then
            ' Answering No cancels, and No is the default button.
            If MsgBox("Are You Print Multy Barcode", vbCritical + vbYesNo + vbDefaultButton2, "Jewel Manager") = vbNo Then Exit Sub
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" _
            Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password for Dublicate Tag Print"
                MsgTitle = "Jewel Manager"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = ""
                ' Bulk printing is checked against its own parameter, separate from the
                ' single-reprint one, and for these companies it is asked every time.
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("BULKTAGPRINTPASSWORD", "PARAMTEXT")) Then
                    MsgBox("Invalid Password")
                    Exit Sub
                End If
            End If
            FrmBarcodeBulk.ShowDialog()
            ' After FrmBarcodeBulk closes, the grid from MainForm is read. Row 0 is skipped, and
            ' each row whose Sele is "Y" is printed in order.
            Me.MsfTagedShow = MainForm.MsfTaged
            With MsfTagedShow
                For I As Integer = 1 To .Rows.Count - 1
                    If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                        TxtTagNo.Text = Trim(.Item(I, "TagID") & "")
                        TxtBarTagNo.Text = TxtTagNo.Text
                        TxtBarTagNo_KeyDown(TxtBarTagNo, E1)
                        ' Between tags, 500 × 1,000,000 empty iterations run before the box is
                        ' cleared.
                        For EI As Integer = 1 To 500
                            For EJ As Integer = 1 To 1000000
                            Next
                        Next
                        TxtBarTagNo.Text = ""
                    End If
                Next
            End With

        ElseIf e.KeyCode = Keys.Delete Then
            ' A DeleteCnt of zero or less stops the deletion here.
            If DeleteCnt <= 0 Then MsgBox("You Are Not Authorised for Delete") : Exit Sub
            ' TxtTagNo is loaded from the current row before CmdDelete_Click is called.
            TxtTagNo.Text = Trim(MsfTaged.Item(MsfTaged.Row, "TagID") & "")
            CmdDelete_Click(CmdDelete, SKClick)
        End If
    End Sub
End Class
