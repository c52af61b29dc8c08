' Prepares the savings entry form when it loads and gates it behind an operator password. The Load
' handler fills the pick lists, applies branch-code rules, reads print and position settings from
' parameter values, and finally clicks Add so the form opens ready for a new entry. The password
' box builds its own buffer b from key presses, and Enter looks that buffer up in the operator
' table. A match enables the master panel and applies the operator's SK2 and SK16 rights; a miss
' or Escape disables it again. BackColorSk is the shared highlight helper that the other handlers
' call on enter and leave.
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form


    Private Sub frmNewSavings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 801
        Me.Height = 650

        KeyPreview = True
        Dim STRTMP As String
        lblUserName.Text = frmSKSUNMAIN.LBLUSERNAME.Text
        lblUserCode.Text = frmSKSUNMAIN.lblusercode.Text

        ' The listed branch codes get only the blank item. Every other code gets blank plus four
        ' receipt types, with the blank one selected.
        With CboRecdType
            .Items.Clear()
            .Items.Add("")
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRB8" Or UCase(Trim(compcode)) = "SRRC7" Or UCase(Trim(compcode)) = "SRRD4" Or UCase(Trim(compcode)) = "SRRC9" Or UCase(Trim(compcode)) = "SRRB1" Or UCase(Trim(compcode)) = "SRRC4" Or UCase(Trim(compcode)) = "SRRB7" Or UCase(Trim(compcode)) = "SRRB2" Or UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Or UCase(Trim(compcode)) = "SRRB6" Or UCase(Trim(compcode)) = "SRRP0" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Then
            Else
                .Items.Add("DIRECT")
                .Items.Add("HOUSE")
                .Items.Add("NEFT")
                .Items.Add("OTHER")
                .Text = .Items(0)
            End If
        End With

        ' These are the same six codes for which FormClosing stops the camera.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
            ChkBranch.Checked = True
        Else
            ChkBranch.Checked = False
        End If
        If UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Or UCase(Trim(compcode)) = "SRR53" Then
            Label5.Visible = False : TxtOper_Pass.Visible = False
            Label23.Visible = False : TxtX.Visible = False
            Label24.Visible = False : TxtY.Visible = False
            Label16.Visible = False : TxtPortNo.Visible = False
            Label17.Visible = False : TxtNodeNo.Visible = False
            cmdPwdClear.Visible = False
            Panel1.Visible = False
        End If

        SkTimer.Enabled = True
        ' NO is the default. The branch rules below may switch it to YES.
        With cbohome
            .Items.Clear()
            .Items.Add("YES")
            .Items.Add("NO")
            .Text = .Items(1)
        End With

        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            Label40.Visible = True : CboStaff.Visible = True
            cbohome.Text = "YES"
        ElseIf UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRE0" Then
            cbohome.Text = "YES"
        End If

        With cbocollectiontype
            .Items.Clear()
            .Items.Add("MONTHLY")
            .Items.Add("DAILY")
            .Items.Add("WEEKLY")

            .Text = .Items(0)
        End With

        StrToolTip.SetToolTip(DtpRecDate, "SK2")
        StrToolTip.SetToolTip(cboDubSavNo, "[F1] REFRESH  [F2] DUPLICATE PASSBOOK ISSUE  [F3] PRINT  [F6] MATURITY DATE RELEASE  [F7] AGENT CODE UPDATE")

        TxtNodeNo.Text = Trim(Node_ID)
        TxtPortNo.Text = Trim(SMSPortNo)

        ' These branches pick introducers from customers in the STAFF category, and all others use
        ' the INTRODUCER category.
        If UCase(Trim(compcode)) = "SRRD8" Or UCase(Trim(compcode)) = "SRRE5" Or UCase(Trim(compcode)) = "SRRE1" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRRD9" Then
            CboIntroducer = FillComboBox(CboIntroducer, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'')='STAFF'  order by CusName", MainCon, "NONE")
        Else
            CboIntroducer = FillComboBox(CboIntroducer, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and isnull(category,'')='INTRODUCER'  order by CusName", MainCon, "NONE")
        End If
        cboAgent = FillComboBox(cboAgent, "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' order by AgentName", MainCon, "")

        StrToolTip.SetToolTip(CboIntroducer, "F1 - Refresh")
        StrToolTip.SetToolTip(cboAgent, "F1 - Refresh")

        ' The GST codes and percentage are reset to zero on every load, so no value carries over
        ' from an earlier opening.
        SavCGSTPayCode = 0
        SavCGSTRecCode = 0
        SavGSTPercentage = 0
        SavSGSTPayCode = 0
        SavSGSTRecCode = 0
        SavIGSTPayCode = 0
        SavIGSTRecCode = 0

        TxtPictPath.Text = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        STRTMP = SKPARAMCONTROL("SAVINGSPICTPRINT", "PARAMTEXT")
        If UCase(Trim(STRTMP)) <> "" Then
            '78,78,4200,5301"
            TxtTop.Text = Mid(Trim(STRTMP), 1, InStr(Trim(STRTMP), ",", CompareMethod.Text) - 1) ' 78
            STRTMP = Mid(Trim(STRTMP), InStr(Trim(STRTMP), ",", CompareMethod.Text) + 1) '78,4200,5301
            TxtLeft.Text = Mid(Trim(STRTMP), 1, InStr(Trim(STRTMP), ",", CompareMethod.Text) - 1) ' 78
            STRTMP = Mid(Trim(STRTMP), InStr(Trim(STRTMP), ",", CompareMethod.Text) + 1)  '4200,5301
            TxtWidth.Text = Mid(Trim(STRTMP), 1, InStr(Trim(STRTMP), ",", CompareMethod.Text) - 1) '4200
            STRTMP = Mid(Trim(STRTMP), InStr(Trim(STRTMP), ",", CompareMethod.Text) + 1)  '5301
            TxtHeight.Text = Trim(STRTMP)
        End If

        STRTMP = SKPARAMCONTROL("SAVINGSTOPLEFT", "PARAMTEXT")
        If UCase(Trim(STRTMP)) <> "" Then
            ' X is the first field, and the second field is skipped. For "10,20,30", X is 10 and Y
            ' is 30. For "10,20", the second cut finds no comma and keeps "20", so Y is 20.
            TxtX.Text = Mid(Trim(STRTMP), 1, InStr(Trim(STRTMP), ",", CompareMethod.Text) - 1)
            STRTMP = Mid(Trim(STRTMP), InStr(Trim(STRTMP), ",", CompareMethod.Text) + 1)
            STRTMP = Mid(Trim(STRTMP), InStr(Trim(STRTMP), ",", CompareMethod.Text) + 1)
            TxtY.Text = Trim(STRTMP)
        End If

        ' Both picture boxes start with the same placeholder image from the program folder.
        PhotoPicture.Load(SKCurDir & "\lantalor.jpg")
        PhotoSignature.Load(SKCurDir & "\lantalor.jpg")

        ' This runs last so the Add handler sees the lists and settings filled above.
        CmdAdd.PerformClick()
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' The control is late-bound as Object, so any control with a BackColor property works. Pattern
    ''' 1 gives aqua for focus, 2 gives transparent, and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = System.Drawing.Color.White
        End If
    End Sub


    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        ' The key buffer is emptied each time the box gains focus, so a half-typed password is
        ' discarded.
        b = ""
    End Sub


    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim z As String
        StrPass = True

        ' The box's own text is replaced by the buffer, so the lookup uses the buffered keys
        ' rather than what the box displays. The buffer is then cleared for the next attempt.
        If e.KeyCode = 13 Then
            TxtOper_Pass.Text = b : b = Nothing
            MainForm.StrSql = New SqlClient.SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' Any non-closed state is truthy here, so an open connection is closed and reopened
            ' before the query.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            If MainForm.RSS.Read() Then
                PanelSavMaster.Enabled = True
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                ' Right SK2 controls the receipt date picker, matching the SK2 tooltip set on it
                ' at load.
                If SKAccess("SK2", Val(lblUserCode.Text)) = True Then
                    DtpRecDate.Enabled = True
                Else
                    DtpRecDate.Enabled = False
                End If
                ' SK16 is checked twice. Visibility and enabling are separate rights, so the box
                ' can be shown but locked.
                If SKVisible("SK16", Val(lblUserCode.Text)) = True Then
                    ChkRestrict.Visible = True
                Else
                    ChkRestrict.Visible = False
                End If

                If SKAccess("SK16", Val(lblUserCode.Text)) = True Then
                    ChkRestrict.Enabled = True
                Else
                    ChkRestrict.Enabled = False
                End If
                ' On a miss, both labels are cleared and the panel is disabled, so no earlier
                ' operator stays signed in.
                LstAll.Focus()
            Else
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                DtpRecDate.Enabled = False
                PanelSavMaster.Enabled = False
                TxtOper_Pass.Focus()

            End If
            MainForm.RSS.Close()
            Exit Sub
        End If

        ' Escape signs out in the same way as a failed password, but moves focus to Add instead of
        ' back to the password box.
        If e.KeyCode = 27 Then
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            DtpRecDate.Enabled = False
            PanelSavMaster.Enabled = False
            CmdAdd.Focus()
            Exit Sub
        End If

        ' Digit keys (KeyCode 48 to 57) get an extra 48 added. For example, "5" (53) becomes
        ' character 239, and other keys are shifted by 138 only, so "A" (65) becomes 203.
        If e.KeyCode > 47 And e.KeyCode < 58 Then
            z = CStr(e.KeyCode + 138 + 48)
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace only shortens the buffer and appends nothing, and an empty buffer is left
            ' as it is.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
            Exit Sub
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
            Exit Sub
        Else
            z = CStr(e.KeyCode + 138)
        End If
        b = b & Chr(z)
    End Sub


End Class
