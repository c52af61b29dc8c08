' Handles keys and cell entry for the Msf grid, with calc2 recalculating after most actions. Enter
' first checks the row's project code in column 9 against cboProject, then writes column 5's
' negated value into column 6. R clears column 6 for every row and runs calc1. S shows C1FlexGrid2
' and replays a click on Msf, and Ctrl+P prints.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Private Sub Msf_EnterCell(sender As System.Object, e As System.EventArgs) Handles Msf.EnterCell
        With Msf
            calc2()
        End With
    End Sub


    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim b As SqlDataReader
        With Msf
            Select Case e.KeyCode
                Case Keys.Enter
                    ' The code is the text after the first backtick; with no backtick, InStr gives
                    ' 0 and the whole text is compared.
                    If Val(Trim(Mid(cboProject.Text, InStr(Trim(cboProject.Text), "`") + 1))) <> Val(.Item(.Row, 9)) Then
                        b = conset.SKDATA("Select * from Project with (nolock) where ProjectCode=" & Val(.Item(.Row, 9)), conset.MainCon)
                        If b.Read() Then
                            ' Math.Max keeps Mid's length at zero when there is no backtick, so an
                            ' empty name is shown.
                            MsgBox("Project Name Mismatch " & Trim(Mid(cboProject.Text, 1, Math.Max(0, InStr(Trim(cboProject.Text), "`") - 1))) & " - " & Trim(b("ProjectName") & ""))
                        Else
                            MsgBox("Project Name Mismatch")
                        End If
                        b.Close()
                        ' On mismatch the row stays unchanged and nothing is recalculated.
                        Exit Sub
                    End If
                    ' For example, 250 in column 5 gives "-250.00".
                    .Item(.Row, 6) = Format(Val(.Item(.Row, 5)) * -1, "0.00")
                    calc2()
                Case Keys.R
                    e.Handled = True
                    ' Starts at row 1, so row 0 is never cleared.
                    For I As Integer = 1 To .Rows.Count - 1
                        .Item(I, 6) = ""
                    Next
                    calc1()
                Case Keys.Escape
                    ' When C1FlexGrid2 is showing, Escape only hides it, and a second Escape
                    ' recalculates.
                    If C1FlexGrid2.Visible Then
                        C1FlexGrid2.Visible = False
                    Else
                        calc2()
                        TxtAmount.Focus()
                    End If
                Case Keys.Multiply
                    calc2()
                    TxtAmount.Focus()
                Case Keys.S
                    C1FlexGrid2.Visible = True
                    Msf_Click(Msf, conset.SKClick)
                Case Keys.P
                    If e.Modifiers = Keys.Control Then OutPrint()
            End Select
        End With
    End Sub

End Class
