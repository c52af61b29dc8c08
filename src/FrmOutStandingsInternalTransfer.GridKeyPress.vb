' Swallows every keystroke in the Msf grid except Enter in column 6, and even Enter is swallowed
' when the row's project code in column 9 differs from the project picked in cboProject.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Or, not OrElse, evaluates every test; R, r and * are swallowed even in column 6.
        If Msf.Col <> 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then
            e.Handled = True
        ElseIf Msf.Col = 6 Then
            ' Only Enter passes; every other key is swallowed before the project check runs.
            If e.KeyChar <> Chr(13) Then e.Handled = True
            With Msf
                ' The project code is the text after the backtick, e.g. "Alpha `12" gives 12,
                ' compared with Val of column 9.
                If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                    Dim RsProject As SqlDataReader
                    RsProject = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)), MainCon)
                    If RsProject.Read = True Then
                        ' Math.Max keeps Mid's length from going negative when cboProject has no
                        ' backtick.
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(RsProject("ProjectName") & ""))
                        e.Handled = True
                    Else
                        MsgBox("Project Name Mismatch")
                        e.Handled = True
                    End If
                    RsProject.Close()
                End If
            End With
        End If
    End Sub
End Class
