' Handles operator sign-in and the lot, counter, branch, product and gross-weight fields of the
' tag split form. Each password keystroke goes into the buffer b. On Enter the buffer is looked up
' in the operator table, and only a match sets StrPass and enables the lot combo. Each combo's
' Enter event highlights it and opens its list, and pressing Enter moves focus to the next
' unfilled field: counter, product, subproduct, tag type, then pieces. Leaving the gross-weight
' box checks the typed weight against the lot balance.
Imports System.Data.SqlClient
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Checks the gross weight against the lot balance, but only when a lot number above zero is
    ''' chosen. For the four listed company codes, the allowed excess depends on the product's Metal
    ''' column. For example, with a balance of 10.000, EntMode 1 and a gross weight of 11.2, metal
    ''' "S" gives 10 + 1.5 = 11.5, which is not below 11.2, so the user is asked whether to allow
    ''' it. Any other metal gives 10.1, which is below 11.2, so the weight is refused and focus
    ''' returns to the box.
    ''' </summary>
    Private Sub TxtGrsWt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.Leave
        Call BackColorSk(sender, 0)
        Dim MDataReader As SqlDataReader
        ' Val of an empty or non-numeric lot text is 0, so no check is made until a lot is chosen.
        If Val(CboLot.Text) > 0 Then
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                ' The check runs only when the lot weight is non-zero and the balance, rounded to
                ' three decimals, is below the gross weight. When EntMode is 2, EGrsWt is added to
                ' the balance before comparing.
                If Val(Format(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)), "0.000")) < Val(TxtGrsWt.Text) And Not (Val(TxtLotWt.Text) = 0) Then
                    ' The subproduct code is the number after the first backtick in the combo
                    ' text, so "Ring `12" gives 12. With no backtick, InStr returns 0 and the
                    ' whole text is passed to Val. The parent product's row is then read through
                    ' its subproduct.
                    MDataReader = SKDATA("select * From Product where procode=(select top 1 procode from subproduct where subcode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ") ", MainCon)
                    If MDataReader.Read Then
                        If UCase(Trim(MDataReader.Item("Metal") & "")) = "S" Then
                            ' Metal "S" allows up to 1.5 over the balance after a confirmation;
                            ' anything beyond that is refused outright.
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 1.5) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                ' Calling Focus inside Leave sends the cursor back to the weight
                                ' box, so the user must correct the value.
                                TxtGrsWt.Focus()
                            Else
                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                                    TxtGrsWt.Focus()
                                Else
                                End If
                            End If
                        Else
                            ' Any other metal allows only 0.1 over the balance before the weight
                            ' is refused.
                            If Val(Val(Val(TxtBalWt.Text) + IIf(EntMode = 2, Val(EGrsWt), 0)) + 0.1) < Val(TxtGrsWt.Text) Then
                                MsgBox("Weight Exceed Lot Balance Weight")
                                TxtGrsWt.Focus()
                            Else
                                If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                                    TxtGrsWt.Focus()
                                Else
                                End If
                            End If
                        End If
                    Else
                        ' No product row was found for the subproduct code, so no weight rule can
                        ' be chosen.
                        MsgBox("Product MisMatch")
                    End If
                    MDataReader.Close()
                Else
                End If
            Else
                ' For other company codes there is no tolerance and only EntMode 1 is checked; any
                ' excess only prompts the user.
                If Val(TxtBalWt.Text) < Val(TxtGrsWt.Text) And EntMode = 1 Then
                    If MsgBox("Weight Exceed Lot Balance Weight  Are You Allow ", MsgBoxStyle.YesNo, "S.Solsatro") = MsgBoxResult.No Then
                        TxtGrsWt.Focus()
                    Else
                    End If
                Else
                End If
            End If
        Else
        End If

    End Sub

    Private Sub TxtGrsWt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGrsWt.TextChanged
    End Sub

    Private Sub TxtOper_Pass_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Enter
        Call BackColorSk(sender, 1)
    End Sub
    ''' <summary>
    ''' Empties the key buffer each time the box gains focus, so an entry never continues from an
    ''' earlier attempt.
    ''' </summary>
    Private Sub TxtOper_Pass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.GotFocus
        b = ""
    End Sub
    ''' <summary>
    ''' Builds the password in b from key codes instead of reading the box text, then verifies it on
    ''' Enter. A successful match is what sets StrPass, enables CboLot and fills the operator name
    ''' and code labels.
    ''' </summary>
    Private Sub TxtOper_Pass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOper_Pass.KeyDown
        Dim I As String
        If e.KeyCode = Keys.Enter Then
            ' An empty buffer clears StrPass and skips the lookup.
            If Trim(b) = "" Then
                StrPass = False
                Exit Sub
            Else
                ' Copies the buffer into the box so the lookup and the later Leave check both use
                ' the built value. The buffer is then reset.
                TxtOper_Pass.Text = b
                b = Nothing
            End If

            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            ' State is non-zero for any state other than Closed, so an open shared connection is
            ' closed and reopened before the command runs.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()

            ' The reader goes into MainForm.RSS and is closed on both branches, so the shared
            ' connection can be reused.
            MainForm.RSS = MainForm.StrSql.ExecuteReader

            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                MainForm.RSS.Close()
                StrPass = True
                CboLot.Enabled = True
                CboLot.Focus()
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                StrPass = False
                TxtOper_Pass.Focus()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            StrPass = False
            TxtOper_Pass.Text = ""
            lblUserCode.Text = ""
            lblUserName.Text = ""
            CmdAdd.Focus()
        ElseIf e.KeyCode = Keys.Back Then
            ' Backspace removes the last character from the buffer as well as from the box.
            If Len(b) > 0 Then b = Mid(b, 1, Len(b) - 1)
        ElseIf e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
        Else
            ' Key codes 48–57 get an extra 48 on top of the offset of 138. For example, code 49
            ' gives 49 + 138 + 48 = 235, and Chr(235) is appended.
            If e.KeyCode > 47 And e.KeyCode < 58 Then
                I = e.KeyCode + 138 + 48
            Else
                I = e.KeyCode + 138
            End If
            b = b + Chr(I)
        End If
    End Sub
    ''' <summary>
    ''' Str is taken as Object and its backcolor is set by late binding, so any control can be
    ''' passed. Pattern 1 sets aqua for a focused field, and any other value sets white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub
    Private Sub CboLot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CboLot.KeyPress
        If Not StrPass Then e.Handled = False
    End Sub
    Private Sub CboLot_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.Leave
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub CboLot_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboLot.SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Repeats the operator lookup when focus leaves, but only once StrPass is set. If the text no
    ''' longer matches, CboLot is disabled and focus returns to the password box.
    ''' </summary>
    Private Sub TxtOper_Pass_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtOper_Pass.Leave
        Call BackColorSk(sender, 0)
        If StrPass Then
            MainForm.StrSql = New SqlCommand("SELECT * FROM operator WHERE operpass=@operpass", MainCon)
            MainForm.StrSql.Parameters.AddWithValue("@operpass", Trim(TxtOper_Pass.Text))
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()

            MainForm.RSS = MainForm.StrSql.ExecuteReader

            If MainForm.RSS.Read Then
                lblUserName.Text = MainForm.RSS.Item("OperName")
                lblUserCode.Text = MainForm.RSS.Item("Oper_Code")
                MainForm.RSS.Close()
                CboLot.Focus()
            Else
                MainForm.RSS.Close()
                MsgBox("Invalid Password")
                lblUserName.Text = ""
                lblUserCode.Text = ""
                CboLot.Enabled = False
                TxtOper_Pass.Focus()
            End If
        End If
    End Sub

    Private Sub CboPCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboPCounter.Enter
        Call BackColorSk(sender, 1)
        ' Sends F4 to the focused combo to open its dropdown on entry.
        SendKeys.Send("{F4}")  ''Added For Dropdown Enter 07/06/2016  
    End Sub

    ''' <summary>
    ''' Pressing Enter needs a counter, then moves focus to the first unfilled field in this order:
    ''' product, subproduct, tag type, pieces. The Boo flags mark whether each field has been
    ''' chosen. F1 reloads the active counters sorted by name.
    ''' </summary>
    Private Sub CboPCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboPCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboPCounter.Text) = "" Then
                MsgBox("Fill Product Counter")
                Exit Sub
            Else
                If BooProName = False Or Trim(CboProName.Text) = "" Then
                    ' The counter code is the number after the backtick. If it is above zero, the
                    ' product list is limited to that counter; otherwise all active products are
                    ' listed.
                    If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), MainCon, "", 1)
                    Else
                        CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
                    End If
                    CboProName.Focus()
                Else
                    If BooSubProName = False Or Trim(CboSubProName.Text) = "" Then
                        CboSubProName.Focus()
                    Else
                        If BooTagtype = False Or Trim(CboTagType.Text) = "" Then
                            CboTagType.Focus()
                        Else
                            TxtPcs.Focus()
                        End If
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.F1 Then

            CboPCounter = FillComboBox1(CboPCounter, "select counter Name,CounterCode Code from PCounter where isnull(active,'')<>'N' order by Counter", MainCon, "", 1)
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")  ''Added For Dropdown Enter 07/06/2016  
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboBranch.Text) = "" Then
                MsgBox("Fill Branch")
                Exit Sub
            Else
                CboSubProName.Focus()
            End If
        ElseIf e.KeyCode = Keys.F3 Then
            MsgMessage = "Enter Password"
            MsgTitle = "S.Solsatro"
            FrmMsgBox.TxtInput.PasswordChar = "*"
            FrmMsgBox.TxtInput.Text = ""
            MsgShow = "3"
            FrmMsgBox.ShowDialog()
            FrmMsgBox.TxtInput.PasswordChar = ""
            If UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("EDITPASSWORD", "PARAMTEXT")) Then
            Else
                MsgBox("Invalid Password")
                Exit Sub
            End If
            CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by rno", MainCon, "")

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 gives the four listed company codes only branch 1. For other codes, a
            ' DEFAULTBRANCHCODE of 0 lists all active branches by name. A non-zero code such as 3
            ' lists branch 3 first (Rno 1) and then the rest (Rno 2).
            If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
                CboBranch = FillComboBox(CboBranch, "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode=1 order by rno", MainCon, "")
            Else
                CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
            End If
        End If
    End Sub

    Private Sub CboProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")  ''Added For Dropdown Enter 07/06/2016  
    End Sub

    ''' <summary>
    ''' Pressing Enter checks that the chosen product belongs to the chosen counter, then loads that
    ''' product's active subproducts and moves to them. F1 reloads the product list with the same
    ''' counter filter.
    ''' </summary>
    Private Sub CboProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboProName.Text) = "" Then
                MsgBox("Fill ProName")
                Exit Sub
            Else
                If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                    Dim MDataReader As SqlDataReader
                    MDataReader = SKDATA("select * from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " and Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))), MainCon)
                    If MDataReader.Read = False Then
                        ' The Yes/No prompt defaults to No. Answering No keeps focus on the
                        ' product and stops before the subproduct list is filled.
                        If MsgBox("Product and Counter MisMatch Are You Allow", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                            CboProName.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                CboSubProName = FillComboBox(CboSubProName, "select SubProName Name,Subcode Code from SubProduct where isnull(active,'')<>'N' and procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & " order by SubProName", MainCon, "")
                CboSubProName.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            If Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) > 0 Then
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' and isnull(PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))), MainCon, "", 1)
            Else
                CboProName = FillComboBox1(CboProName, "select Proname Name,Procode Code from Product where isnull(active,'')<>'N' ", MainCon, "", 1)
            End If
        End If
    End Sub

    Private Sub CboSubProName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Enter
        Call BackColorSk(sender, 1)
        SendKeys.Send("{F4}")  ''Added For Dropdown Enter 07/06/2016  

    End Sub


End Class
