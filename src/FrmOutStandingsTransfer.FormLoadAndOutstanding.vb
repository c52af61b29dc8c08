' Prepares a form with paired "from" and "to" selectors for collection type and branch, plus bank,
' node, project and cash counter lists. The Load handler sizes the form, adjusts controls by the
' current company code, and fills the lists through the shared conset helpers on the main
' connection. Key handlers drive keyboard flow: F1 reloads banks, Enter moves focus to a field
' chosen by company code, and Ctrl+M acts like Exit. DateSessionValid reads the latest session
' date from the transaction connection into the date picker and the StrDate and DateValid fields.
Imports OBVITO.ConnectionClass
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker

    Dim Wt As Double = Nothing
    ''' <summary>
    ''' Set to 4 in Load and concatenated into the project query, so the project list only offers
    ''' that project code.
    ''' </summary>
    Dim SeleProjectCodeS As Integer
    Dim r As Integer = 0
    ''' <summary>
    ''' Both are filled by DateSessionValid: the session date text in dd/MMM/yyyy form, and whether
    ''' a date was found.
    ''' </summary>
    Dim StrDate As String
    Dim DateValid As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' Re-runs the same query as Load, listing banks not marked 'N' whose account code is
            ' nonzero, sorted by name.
            CboBank = conset.FillComboBox1(Me.CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", conset.MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' The target field depends on the trimmed, upper-cased company code, for example "
            ' srr50 " becomes "SRR50", which is in the second list, so focus goes to TxtDiscount;
            ' codes in neither list go to TxtOthers.
            If UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRR51" Or UCase(Trim(conset.compcode)) = "SRR52" Then
                TxtTDS.Focus()
            ElseIf UCase(Trim(conset.compcode)) = "YERCD" Or UCase(Trim(conset.compcode)) = "SRR59" Or UCase(Trim(conset.compcode)) = "SRR60" Or UCase(Trim(conset.compcode)) = "SRR73" Or UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRR75" Or UCase(Trim(conset.compcode)) = "SRR49" Or UCase(Trim(conset.compcode)) = "SRR68" Or UCase(Trim(conset.compcode)) = "GIRIS" Or UCase(Trim(conset.compcode)) = "HEADS" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
                TxtDiscount.Focus()

            Else

                TxtOthers.Focus()
            End If

        End If
    End Sub
    Private Sub FrmOutStandingsTransfer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    Private Sub FrmOutStandingsTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Modifiers must equal Control alone, so Ctrl+Shift+M does not match; KeyPreview set in
        ' Load lets the form see this even when a child control has focus.
        If e.KeyCode = Keys.M And e.Modifiers = Keys.Control Then
            CmdExit_Click(CmdExit, conset.SKClick)
        End If
    End Sub
    Private Sub FrmOutStandingsTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 730
        ' Without this the form's KeyDown handler would not receive keys pressed inside its
        ' controls.
        Me.KeyPreview = True
        Me.SkTimer.Enabled = True
        ' Must be set before the project query below, which reads it.
        SeleProjectCodeS = 4

        ' For these company codes the transaction date cannot be changed by the user.
        If UCase(Trim(conset.compcode)) = "SRR69" Or UCase(Trim(conset.compcode)) = "SRR70" Or UCase(Trim(conset.compcode)) = "SRR87" Or UCase(Trim(conset.compcode)) = "SRR88" Then
            DtpTranDate.Enabled = False
        End If
        If UCase(Trim(conset.compcode)) = "SRR50" Or UCase(Trim(conset.compcode)) = "SRR75" Then
            CHKCUSTOMER.Checked = False
        End If

        ' Only these company codes get this replacement filter list; for other codes the filter
        ' list is left as it is.
        If UCase(Trim(conset.compcode)) = "SRR64" Or UCase(Trim(conset.compcode)) = "SRR65" Or UCase(Trim(conset.compcode)) = "SRR77" Or UCase(Trim(conset.compcode)) = "SRR78" Or UCase(Trim(conset.compcode)) = "SRR01" Then
            With CboFilter
                .Items.Clear()
                .Items.Add("NONE")
                .Items.Add("COLLECTED BY")
                .Items.Add("RECEIVED BY")
                .Items.Add("COMPUTERISED BY")
                .Items.Add("RECEIPT BOOK NO")
                .Items.Add("MANUAL RECEIPT NO")
                .Items.Add("FULL PAYMENT")
                .Items.Add("PART PAYMENT")
            End With
        End If
        ' Both collection-type lists get the same three entries and default to the first, so
        ' "from" and "to" start equal.
        With CboColl
            .Items.Clear()
            .Items.Add("OUTSTANDING")
            .Items.Add("ADVANCE")
            .Items.Add("ORDERADVANCE")
            .Text = CStr(.Items.Item(0))
        End With
        With CboCollTo
            .Items.Clear()
            .Items.Add("OUTSTANDING")
            .Items.Add("ADVANCE")
            .Items.Add("ORDERADVANCE")
            .Text = CStr(.Items.Item(0))
        End With
        CboBank = conset.FillComboBox1(Me.CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", conset.MainCon, "", 1)
        CboNode = conset.FillComboBoxNormal(Me.CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", conset.MainCon, "ALL")

        ' Each default selection guards Items.Item(0), which throws on an empty list.
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CStr(CboNode.Items.Item(0))
        End If
        ' The PBranch list is reduced to the single entry "ALL".
        CboPBranch.Items.Clear()
        CboPBranch.Items.Add("ALL")
        CboPBranch.Text = CStr(CboPBranch.Items.Item(0))
        ' An empty result only shows a message; loading continues.
        cboProject = conset.FillComboBox(Me.cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", conset.MainCon, "")
        If cboProject.Items.Count > 0 Then
            Me.cboProject.Text = CStr(cboProject.Items.Item(0))
        Else
            MsgBox("Project Name Empty")
        End If
        Dim ToolTip As New ToolTip()
        ToolTip.SetToolTip(Me.CboCashCounter, "Cash Counter Name")
        ' For these codes the branch list uses the MULTYBRANCHCODE parameter as an IN list: "3,7"
        ' gives "in(3,7)", while a blank parameter falls back to Val(DefaultBranch), e.g. "5"
        ' gives "in(5)".
        If UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Or UCase(Trim(conset.compcode)) = "SRR18" Then
            CboBranch = conset.FillComboBox1(Me.CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(conset.SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", conset.MainCon, "", 1)
        Else
            ' Other codes get only the branch of the active cash counter for this node; single
            ' quotes in the node id are doubled so it stays one SQL literal.
            CboBranch = conset.FillComboBox(Me.CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")

        End If
        ' The "to" branch always comes from this node's cash counter, whatever the company code.
        CboBranchTo = conset.FillComboBox(Me.CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", conset.MainCon, "")
        CboCashCounter = conset.FillComboBox(Me.CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "'", conset.MainCon, "")
        ' An empty branch list ends Load here, so the cash counter check and its default selection
        ' are skipped.
        If CboBranch.Items.Count > 0 Then
            Me.CboBranch.Text = CStr(CboBranch.Items.Item(0))
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            Me.CboCashCounter.Text = CStr(CboCashCounter.Items.Item(0))
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Exit only minimises the form rather than closing it, so FormClosed does not run and ViewSet
    ''' is called here directly.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()

    End Sub


    Private Sub OutStanding()

    End Sub
    Private Sub DateSessionValid()
        Dim RsGetDate As SqlClient.SqlDataReader
        ' Max returns one row even with no matching sessions, holding NULL in that case, which the
        ' check below treats as failure.
        RsGetDate = conset.SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", conset.TranCon)
        If RsGetDate.Read = True Then

            ' Appending "" turns a DBNull value into an empty string, so a missing date reaches
            ' the failure branch instead of throwing.
            If Trim(RsGetDate("Dates") & "") <> "" Then
                ' The date is formatted to dd/MMM/yyyy text and converted back to a Date on
                ' assignment; StrDate keeps the same text.
                DtpTranDate.Value = Format(RsGetDate("Dates"), "dd/MMM/yyyy")
                StrDate = Format(RsGetDate("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            Me.Close()
        End If
        ' The reader is closed on every path, after any Close call above has returned.
        RsGetDate.Close()
    End Sub


End Class
