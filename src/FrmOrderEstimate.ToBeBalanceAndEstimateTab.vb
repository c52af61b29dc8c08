' Handles keyboard and tab events on the order estimate form: it blocks typing in the
' to-be-balance box for listed company codes, and moves focus into the matching grid when the
' estimate tab changes.
Imports System.Data.OleDb
Imports System.Math
Imports System.IO.File
Imports System.IO.StringReader
Imports System.Windows.Forms
Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common
Imports System.Data.SqlClient
Imports System.Management
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub TxtToBeBalance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtToBeBalance.KeyDown
        ' Trimming and upper-casing compcode makes the match ignore case and surrounding spaces;
        ' any other code lets the key through.
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            e.Handled = True
        End If
    End Sub
    Private Sub TxtToBeBalance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtToBeBalance.KeyPress
        ' The same code list is repeated here to reject character keys too, so both lists must
        ' stay identical.
        If UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Then
            e.Handled = True
        End If
    End Sub

    Private Sub TabEstimate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabEstimate.SelectedIndexChanged
        ' Only tabs 0 and 1 are handled; other indexes leave focus unchanged.
        If Me.TabEstimate.SelectedIndex = 0 Then
            ' A grid with one row gets a second, so a count of 1 becomes 2 and the cursor lands on
            ' row 1, the last row.
            If MsfSA.Rows.Count <= 1 Then
                MsfSA.Rows.Count = MsfSA.Rows.Count + 1
            End If
            MsfSA.Row = MsfSA.Rows.Count - 1
            MsfSA.Col = 78
            MsfSA.Focus()
        ElseIf Me.TabEstimate.SelectedIndex = 1 Then


            If MsfPU.Rows.Count <= 1 Then
                MsfPU.Rows.Count = MsfPU.Rows.Count + 1
            End If
            MsfPU.Row = MsfPU.Rows.Count - 1
            MsfPU.Col = 1
            MsfPU.Focus()

        End If

    End Sub

    Private Sub TxtEstNos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtEstNos.TextChanged
    End Sub

End Class
