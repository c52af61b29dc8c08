' Sets up an order-report window whose branch and metal pick lists are loaded on Load, and which
' keeps itself as the only non-main window left open on screen. Each time it is activated it
' resets its size and minimizes the other forms. A timer started on Load checks two date pickers
' on MainForm and ends the application if the from-date is later than the to-date. Exit, by button
' or Ctrl+M, only minimizes this form and hands the view back to MainForm.
Partial Public Class FrmOrderWODelivered
    Inherits System.Windows.Forms.Form

    Public WithEvents CmdExit As System.Windows.Forms.Button
    Public WithEvents CmdOK As System.Windows.Forms.Button

    Private Sub FrmOrderWODelivered_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1250
        Me.Height = 600
        Me.WindowState = FormWindowState.Normal
        VisibleSep()
    End Sub

    Private Sub VisibleSep()
        Dim frm As Form
        For Each frm In Application.OpenForms
            ' Every open form is minimized unless its tag is "mainform" or it is this form.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then
                frm.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub

    Private Sub FrmOrderWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Modifiers must equal Control alone, so Ctrl+Shift+M does not trigger exit.
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)
    End Sub

    Private Sub FrmOrderWODelivered_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1250
        Me.Height = 600
        DtpFrDate.Value = "31/Mar/2000"
        ' Val of a blank or non-numeric parameter gives 0, which equals Nothing and picks the
        ' plain alphabetical query; a code such as 5 gives branch 5 Rno 1 and all others Rno 2, so
        ' it sorts first.
        CboBranch = FillComboBox(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = Nothing, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "")
        ' Selects the first item, which is the default branch when one is set.
        If CboBranch.Items.Count > 0 Then CboBranch.Text = CboBranch.Items(0)
        cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        SkTimer.Enabled = True
    End Sub

    Private Sub cboMetal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdOK.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the Metal table.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            ' The timer is disabled before the message box so later ticks do not raise repeat
            ' messages before End stops the process.
            SKTimer.Enabled = False : MsgBox("License Expired") : End
        End If
    End Sub


    Sub New()
        r = 0
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The form is minimized, not closed, so its selections remain for the next time it is shown.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

End Class
