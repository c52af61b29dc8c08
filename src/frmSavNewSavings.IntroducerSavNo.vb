' Checks the introducer savings number against SavMaster when Enter is pressed in the combo, then
' moves focus to the next field. Leaving the combo calls BackColorSk on it.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class frmSavNewSavings
    Inherits System.Windows.Forms.Form

    Private Sub CboIntroducerSavNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboIntroducerSavNo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboIntroducerSavNo.Text) <> "" Then
                Dim rs As SqlClient.SqlDataReader
                ' For company code AEJ12, both lookups are limited to the scheme chosen in
                ' CboScheme, read as the number after the backtick. For example, "Gold`3" gives
                ' scheme 3, and text without a backtick gives 0.
                If UCase(Trim(compcode)) = "AEJ12" Then
                    rs = SKDATA("Select *,(Select count(*) from SavMaster where SavNoIntroducer='" & Replace(Trim(CboIntroducerSavNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)) & ") Cnt from SavMaster where SavNo='" & Replace(Trim(CboIntroducerSavNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Closed,'')<>'Y' and SchemeCode=" & Val(Mid(CboScheme.Text, InStr(Trim(CboScheme.Text), "`") + 1)), TranCon)
                    If rs.Read Then
                        ' Cnt counts the undeleted accounts in this scheme that already name this
                        ' introducer; at 25 or more the entry is refused.
                        If Val(rs.Item("Cnt") & "") >= 25 Then
                            MsgBox("This Introducer Savings No Already 25 Finished", MsgBoxStyle.OkOnly)
                            rs.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("Invalid Introducer Savings No", MsgBoxStyle.OkOnly)
                        rs.Close()
                        Exit Sub
                    End If
                Else
                    ' For other companies, the introducer account only has to exist and not be
                    ' deleted or closed, with no scheme filter or limit.
                    rs = SKDATA("Select *,(Select count(*) from SavMaster where SavNoIntroducer='" & Replace(Trim(CboIntroducerSavNo.Text), "'", "''") & "' and isnull(de,'')<>'Y') Cnt from SavMaster where SavNo='" & Replace(Trim(CboIntroducerSavNo.Text), "'", "''") & "' and isnull(de,'')<>'Y' and isnull(Closed,'')<>'Y'", TranCon)
                    If rs.Read Then
                    Else
                        MsgBox("Invalid Introducer Savings No", MsgBoxStyle.OkOnly)
                        rs.Close()
                        Exit Sub
                    End If
                End If
                rs.Close()

            End If
            ' Focus also moves on when the box is empty, but an invalid number exits first and
            ' keeps focus here.
            CboRemain.Focus()
        End If
    End Sub

    Private Sub CboIntroducerSavNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboIntroducerSavNo.Leave
        ' This runs on every leave, whether or not Enter validated the number.
        BackColorSk(sender, 0)
    End Sub

End Class
