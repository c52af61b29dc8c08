' Sets up a report window that sizes itself, fills CboBranch from a branch query and watches a
' date pair on MainForm. Each time it is activated it resets its size and minimizes every other
' open form except the one tagged "mainform". Exiting, by button or Ctrl+M, only minimizes this
' form and hands the view back to MainForm.
Imports System.Windows.Forms

Partial Public Class FrmRepairReport
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button

    Private Sub FrmRepairReport_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        Call VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Forms are matched by Name, so another open instance of this same form also stays as
            ' it is.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmRepairReport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmRepairReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The equality test means that only Ctrl alone counts, so Ctrl+Shift+M does nothing.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            Call CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub

    Private Sub FrmRepairReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 600
        SkTimer.Enabled = True
        ' With a default branch code of 5, that branch gets Rno 1 and all others Rno 2, so it
        ' sorts first; a code of 0 gives a plain list sorted by name.
        CboBranch = FillListView(CboBranch, 550, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            ' The timer is stopped before the message box because it would keep ticking and open
            ' more boxes; End then terminates the whole application.
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Dim r As Integer = 0
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is never closed here, so its state and branch list remain for the next time it
        ' is activated.
        My.Forms.MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        My.Forms.MainForm.ViewSet()
    End Sub

End Class
