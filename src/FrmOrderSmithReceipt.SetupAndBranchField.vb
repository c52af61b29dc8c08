' Sets up the receipt form as an MDI child and, when Enter is pressed in the branch box, refuses a
' blank branch before moving to the party box.
Imports System.Data.SqlClient
Imports OBVITO.ModuleGeneral

Partial Public Class FrmOrderSmithReceipt
    Inherits System.Windows.Forms.Form

    Dim r As Integer = 0

    Private Sub FrmOrderSmithReceipt_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        With Me
            ' Reapplied on every activation, so a user resize or maximise is undone whenever the
            ' form regains focus.
            .Width = 1250
            .Height = 600
            .WindowState = FormWindowState.Normal
            VisibleSep()
        End With
    End Sub
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MainForm
        MainForm.Show()
    End Sub


    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
    End Sub

    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Trim makes a branch of only spaces count as blank: "   " becomes "" and shows the
            ' message.
            If Trim(CboBranch.Text) <> "" Then
            Else
                MsgBox("Please Fill BranchName")
                CboBranch.Focus()
                Exit Sub
            End If
            CmbParty.Focus()
        End If
    End Sub
End Class
