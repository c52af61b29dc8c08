' Turns what the user types into the party combo box into one customer when Enter is pressed, then
' loads details. It tries three customer lookups in turn: by Oper_ShName, by CusCode, then by
' Cell. Rows whose de flag is 'Y' are skipped. It stops at the first lookup with exactly one
' match, and several matches open the drop-down instead.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits Form

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim DR As SqlDataReader
        Dim SqlStr As String
        Dim ClosDate As DateTime
        Dim astr As String = ""
        If e.KeyCode = Keys.F1 Then
            FillParty()
        ElseIf e.KeyCode = Keys.Enter Then
            Dim I As Integer
            I = 0
            Dim Party As String
            ' The typed text is kept because each lookup replaces the combo box, and later lookups
            ' still need it.
            Party = CmbParty.Text
            ' The loop ends only when the text has a backtick followed by a nonzero number; "1234"
            ' has no backtick, so it keeps looping.
            Do While Val(Trim(Mid(Trim(CmbParty.Text), InStr(Trim(CmbParty.Text), "`") + 1))) = 0 Or InStr(Trim(CmbParty.Text), "`") = 0
                If I = 0 Then
                    I = I + 1
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Oper_ShName='" & Replace(Party, "'", "''") & "' Order by CusName", MainCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        ' With several matches, the drop-down opens for a pick and details are not
                        ' loaded.
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                ElseIf I = 1 Then
                    I = I + 1
                    ' Val gives 0 for non-numeric text, so a plain name searches CusCode=0.
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and CusCode=" & Val(Party) & " Order by CusName", MainCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                ElseIf I = 2 Then
                    I = I + 1
                    CmbParty = FillComboBox1(CmbParty, "select CusName Name,CusCode Code from Customer where isnull(de,'')<>'Y' and Cell='" & Replace(Trim(Party), "'", "''") & "' Order by CusName", MainCon, "", 1)
                    If CmbParty.Items.Count = 1 Then
                        CmbParty.Text = CmbParty.Items(0)
                    ElseIf CmbParty.Items.Count > 1 Then
                        CmbParty.Focus()
                        SendKeys.Send("{F4}")
                        Exit Sub
                    End If
                Else
                    MsgBox("Party Name Invalid")
                    CmbParty.Focus()
                    Exit Sub
                End If
            Loop

            FillDetails(True)
        End If
    End Sub


    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        BackColorSk(sender, 0)
    End Sub
End Class
