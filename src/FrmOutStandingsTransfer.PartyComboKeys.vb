' Resolves what the user types in the CmbParty combo box to a customer. F1 refills the list
' through FillParty. Return tries, in order, a lookup by name, by customer code and by cell
' number. Once the text holds a backtick followed by a nonzero code, it passes control to
' FillDetails(True). Leaving the box calls BackColorSk with 0.
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim rsParty As SqlClient.SqlDataReader
        Dim ssql As String
        Dim CurDate As Date
        Dim StrParty As String = ""
        Dim x As Integer
        Dim Pas As String
        If e.KeyCode = Keys.F1 Then
            Call FillParty()
        End If
        If e.KeyCode = Keys.Return Then
            ' x records which lookup comes next. Pas keeps the typed text because each
            ' FillComboBox1 call can overwrite CmbParty.Text.
            x = 0
            Pas = CmbParty.Text
            Do
                ' Text counts as resolved only if it has a backtick and a nonzero value after it.
                ' For example, "Ram`15" gives 15 and goes to FillDetails, while "Ram" or "Ram`0"
                ' falls to the next lookup.
                If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Or _
                InStr(Trim(CmbParty.Text), "`") = 0 Then
                    If x = 0 Then
                        x = x + 1
                        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Pas, "'", "''") & "' Order by CusName", MainCon, "", 1)
                        ' With exactly one match, the text is filled and the loop checks it again.
                        ' With several, F4 opens the dropdown so the user can choose. With none,
                        ' the next lookup runs.
                        If CmbParty.Items.Count = 1 Then
                            CmbParty.Text = CmbParty.Items(0)
                        ElseIf CmbParty.Items.Count > 1 Then
                            CmbParty.Focus()
                            SendKeys.Send("{F4}")
                            Exit Sub
                        End If
                    ElseIf x = 1 Then
                        x = x + 1
                        ' Val(Pas) is 0 for non-numeric text, so this lookup only matches when the
                        ' typed text starts with a number.
                        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusCode=" & Val(Pas) & " Order by CusName", MainCon, "", 1)
                        If CmbParty.Items.Count = 1 Then
                            CmbParty.Text = CmbParty.Items(0)
                        ElseIf CmbParty.Items.Count > 1 Then
                            CmbParty.Focus()
                            SendKeys.Send("{F4}")
                            Exit Sub
                        End If
                    ElseIf x = 2 Then
                        x = x + 1
                        CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Cell='" & Replace(Trim(Pas), "'", "''") & "' Order by CusName", MainCon, "", 1)
                        If CmbParty.Items.Count = 1 Then
                            CmbParty.Text = CmbParty.Items(0)
                        ElseIf CmbParty.Items.Count > 1 Then
                            CmbParty.Focus()
                            SendKeys.Send("{F4}")
                            Exit Sub
                        End If
                    Else
                        ' All three lookups ran without one match or a list to choose from.
                        MsgBox("Party Name Invalid") : CmbParty.Focus() : Exit Sub
                    End If
                Else
                    Call FillDetails(True)
                    Exit Sub
                End If
            Loop
        End If
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        Call BackColorSk(sender, 0)
    End Sub
End Class
