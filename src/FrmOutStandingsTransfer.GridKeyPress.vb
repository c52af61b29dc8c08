Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Only column 6 of the grid accepts keystrokes, and only after the row's project matches the
    ''' project chosen in cboproject.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        If Msf.Col <> 6 Or e.KeyChar = "R" Or e.KeyChar = "r" Or e.KeyChar = "*" Then e.Handled = True : Exit Sub
        If Msf.Col = 6 Then
            ' Enter is the only key allowed through to the grid; every other key is swallowed.
            If e.KeyChar <> Chr(13) Then e.Handled = True
            With Msf
                ' With cboproject text "Alpha`12", the code after the backtick gives 12, which is
                ' compared with the row's column 9; with no backtick, Val reads the whole text.
                If Val(Trim(Mid(cboproject.Text, InStr(Trim(cboproject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                    Dim rsProject As SqlDataReader = conset.SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)) & "", conset.MainCon)
                    If rsProject.Read = True Then
                        ' Math.Max keeps the length non-negative when there is no backtick.
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboproject.Text, 1, Math.Max(0, InStr(Trim(cboproject.Text), "`") - 1))) & " - " & Trim(rsProject("ProjectName") & ""))
                        e.Handled = True

                    Else
                        MsgBox("Project Name Mismatch")
                        e.Handled = True
                    End If
                    ' The reader is closed before leaving.
                    rsProject.Close()
                    Exit Sub
                End If
            End With
        End If
    End Sub
#End Region

End Class
