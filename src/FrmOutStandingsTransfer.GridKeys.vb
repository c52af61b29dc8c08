' Handles keyboard and cell-entry events on the Msf grid. Enter checks that the row's project code
' in column 9 matches the number after the backtick in cboProject, then sets column 6 to the
' negated column 5 amount. R blanks column 6 in every data row. The other keys toggle C1FlexGrid2,
' move focus to TxtAmount or print. Several branches recalculate through calc2 or calc1.
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            calc2()
        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim RsProject As SqlClient.SqlDataReader
        With Msf
            If e.KeyCode = Keys.Enter Then
                ' For example, "Alpha`12" yields 12, and a row whose column 9 holds 7 stops the
                ' Enter handling here.
                If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                    RsProject = conset.SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)), conset.MainCon)
                    If RsProject.Read Then
                        ' Math.Max keeps the length at zero when the text has no backtick.
                        MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(RsProject!ProjectName & ""))
                    Else
                        MsgBox("Project Name Mismatch")
                    End If
                    RsProject.Close()
                    Exit Sub
                End If
                ' For example, 150 in column 5 becomes "-150.00".
                .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                calc2()
            ElseIf e.KeyCode = Keys.R Then
                e.Handled = True
                ' Starts at row 1, so row 0 is left untouched.
                For i = 1 To .Rows.Count - 1
                    .Item(i, 6) = ""
                Next
                calc1()
            ElseIf e.KeyCode = Keys.Escape Then
                If C1FlexGrid2.Visible = True Then
                    C1FlexGrid2.Visible = False
                Else
                    calc2()
                    TxtAmount.Focus()
                End If
            ElseIf e.KeyCode = Keys.Multiply Then
                calc2()
                TxtAmount.Focus()
            ElseIf e.KeyCode = Keys.S Then
                C1FlexGrid2.Visible = True
                Call Msf_Click(Msf, conset.SKClick)
            ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
                Call OutPrint()
            End If
        End With
    End Sub
End Class
