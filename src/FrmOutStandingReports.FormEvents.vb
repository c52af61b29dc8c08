' Sets up a filter form: on load it sizes the window, fills the operator, transaction-type,
' category, branch and project lists, defaults the date to today and starts SkTimer. Several list
' entries pair display text and a code with a backtick, as in "SALES`SA", and the branch selection
' follows that form. Closing the form, or pressing Exit or Ctrl+M, shows MainForm.Picture1 again
' and calls MainForm.ViewSet, so the main view is restored either way. BackColorSk is a shared
' helper for toggling a control's highlight colour.
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    Private Sub Label21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label21.Click

    End Sub

    Private Sub FrmOutStandingReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1040
        Me.Height = 768
        ' KeyPreview lets the form's KeyDown see shortcut keys before the focused control handles
        ' them.
        Me.KeyPreview = True
    End Sub

    Private Sub FrmOutStandingReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.Picture1.Visible = True
        MainForm.ViewSet()
    End Sub

    Private Sub FrmOutStandingReports_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+M runs the Exit handler directly, so the shortcut and the button behave the same.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then CmdExit_Click(CmdExit, SKClick)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Exit minimizes rather than closes, so the form keeps its filter values for the next use.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub FrmOutStandingReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        Me.KeyPreview = True

        With MsfRange
            .Clear()
            .Rows.Count = 1
            .Item(0, 0) = "RANGE VALUE"
        End With
        Me.DtpToDate.Value = Now.ToString("dd/MMM/yyyy")
        With CboDays.Items
            .Clear()
            .Add("=")
            .Add("<=")
            .Add(">=")
            .Add("<")
            .Add(">")
            .Add("<>")
        End With
        With CboAmt.Items
            .Clear()
            .Add("=")
            .Add("<=")
            .Add(">=")
            .Add("<")
            .Add(">")
            .Add("<>")
        End With

        With CboTranType
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("EMPTY` ")
            .Items.Add("OTHERS`OT")
            .Items.Add("PURCHASE`PU")
            .Items.Add("PURCHASE RETURN`PR")
            .Items.Add("SALES`SA")
            .Items.Add("REPAIR`RE")
            .Items.Add("APPROVAL`AP")
            .Items.Add("MANUFACTURING`MF")
            .Items.Add("BRANCH`BR")
        End With
        CboDays.Text = CboDays.Items(0)
        CboAmt.Text = CboAmt.Items(0)
        SkTimer.Enabled = True
        CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where isnull(de,'')<>'Y' Order By Category", MainCon, "ALL")
        ' When the DEFAULTBRANCHCODE parameter is 0, branches are listed by name. Otherwise the
        ' default gets Rno 1 and the others Rno 2, so ordering by rno puts it first: with code 3,
        ' branch 3 heads the list.
        CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)


        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            CboCategory.Text = "VENDOR"
            ' Branch text is built as name, backtick, code, matching the list's entry form.
            CboBranch.Text = Trim(DefaultBranchName) & "`" & Val(DefaultBranch)

        End If
        CboProject = FillComboBox(CboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' and projectcode=4 Order By ProjectCode", MainCon, "")
        If CboProject.Items.Count > 0 Then CboProject.Text = CboProject.Items(0)

    End Sub
    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works; Pattern 1 gives aqua and
    ''' every other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

End Class
