' Lets keys reach the grid only in column 6, and only when the row's project code in column 9
' matches the code after the backtick in the selected project.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If Msf.Col <> 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then
            e.Handled = True
        ElseIf Msf.Col = 6 Then
            With Msf
                ' For project text "Alpha ` 12", the text after the backtick gives Val 12, so a
                ' row holding 12 in column 9 accepts the key.
                If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                    Dim Ro As SqlDataReader = SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)), MainCon)
                    ' The key is blocked whether or not the project is found; the lookup only
                    ' names it in the message.
                    If Ro.Read Then
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(Ro("ProjectName") & ""))
                        e.Handled = True
                    Else
                        MsgBox("Project Name Mismatch")
                        e.Handled = True
                    End If
                    Ro.Close()
                    Exit Sub
                End If
            End With
        End If
    End Sub

End Class
