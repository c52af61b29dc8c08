' Sets up an internal-transfer screen for outstanding amounts by filling its lookup lists on load:
' source and target collection types, banks, cash-counter nodes, the project, branches and cash
' counters of the current node. The trimmed, upper-cased company code decides several behaviours:
' whether the date picker is locked, whether the customer box starts unchecked, which filter
' options appear, and where focus goes after Enter on the bank list. SeleProjectCodeS is set in
' Load before the project query reads it. StrDate and DateValid are filled only by
' DateSessionValid. Leaving the screen minimizes it and refreshes the main form through ViewSet.
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging


Partial Public Class FrmOutStandingsInternalTransfer
    Inherits System.Windows.Forms.Form

    Friend WithEvents CboBank As System.Windows.Forms.ComboBox
    Friend WithEvents CHKCUSTOMER As System.Windows.Forms.CheckBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents CboColl As System.Windows.Forms.ComboBox
    Friend WithEvents CboCashCounter As System.Windows.Forms.ComboBox
    Friend WithEvents cboProject As System.Windows.Forms.ComboBox
    Friend WithEvents CboBranch As System.Windows.Forms.ComboBox
    Friend WithEvents DtpTranDate As System.Windows.Forms.DateTimePicker

    Dim Wt As Double = 0
    ''' <summary>
    ''' Set to 4 in Load before it is concatenated into the project query, so that assignment must
    ''' stay ahead of the query.
    ''' </summary>
    Dim SeleProjectCodeS As Integer
    Dim r As Integer = 0
    Dim StrDate As String
    Private OrderType As String = ""
    ''' <summary>
    ''' Stays False until DateSessionValid reads a non-empty session date.
    ''' </summary>
    Dim DateValid As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub CboBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBank.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 reloads the bank list, keeping only banks that are not marked inactive and that
            ' have a non-zero account code.
            CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter sends focus to TxtTDS for three company codes, to TxtDiscount for the longer
            ' list below, and to TxtOthers for every other code.
            If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRR51" Or UCase(Trim(compcode)) = "SRR52" Then
                TxtTDS.Focus()
            ElseIf UCase(Trim(compcode)) = "YERCD" Or UCase(Trim(compcode)) = "SRR59" Or UCase(Trim(compcode)) = "SRR60" _
                Or UCase(Trim(compcode)) = "SRR73" Or UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" _
                Or UCase(Trim(compcode)) = "SRR49" Or UCase(Trim(compcode)) = "SRR68" Or UCase(Trim(compcode)) = "GIRIS" Or UCase(Trim(compcode)) = "HEADS" _
                Or UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" _
                Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" _
                Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
                TxtDiscount.Focus()
            Else
                TxtOthers.Focus()
            End If
        End If
    End Sub
    Private Sub FrmOutStandingsInternalTransfer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MainForm.ViewSet()
    End Sub
    Private Sub FrmOutStandingsInternalTransfer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.M AndAlso e.Modifiers = Keys.Control Then
            ' The modifiers are compared by equality, so only Ctrl+M exactly triggers this;
            ' Ctrl+Shift+M does not.
            Call CmdExit_Click(CmdExit, SKClick)
        End If
    End Sub
    Private Sub FrmOutStandingsInternalTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Width = 1020
        Me.Height = 730
        ' Lets the form's KeyDown see Ctrl+M before the focused control handles the key.
        Me.KeyPreview = True
        SkTimer.Enabled = True
        SeleProjectCodeS = 4
        Dim tp As New ToolTip
        If UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Then
            ' For these company codes the transaction date cannot be changed by the user.
            DtpTranDate.Enabled = False
        End If
        If UCase(Trim(compcode)) = "SRR50" Or UCase(Trim(compcode)) = "SRR75" Then
            CHKCUSTOMER.Checked = False
        End If
        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" _
        Or UCase(Trim(compcode)) = "SRR01" Then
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
        With CboColl
            .Items.Clear()
            .Items.Add("OUTSTANDING")
            .Items.Add("ADVANCE")
            .Items.Add("ORDERADVANCE")
            ' Selects the first item, so OUTSTANDING is the default collection type; the target
            ' list below gets the same default.
            .Text = .Items(0)
        End With
        With CboCollTo
            .Items.Clear()
            .Items.Add("OUTSTANDING")
            .Items.Add("ADVANCE")
            .Items.Add("ORDERADVANCE")
            .Text = .Items(0)
        End With
        CboBank = conset.FillComboBox1(CboBank, "Select BankName Name,BankAcCode code from BankMaster with (nolock) where isnull(Active,'')<>'N' and isnull(BankAcCode,0)<>0 order by BankName", MainCon, "", 1)
        CboNode = conset.FillComboBoxNormal(CboNode, "select distinct Node_ID from Cashcounter order by Node_Id", MainCon, "ALL")
        ' Selects the first node only when the query returned rows, which avoids an index error on
        ' an empty list.
        If CboNode.Items.Count > 0 Then
            CboNode.Text = CboNode.Items(0)
        End If
        With CboPBranch
            .Items.Clear()
            .Items.Add("ALL")
            .Text = .Items(0)
        End With
        ' Lists only the project whose code equals SeleProjectCodeS; if none exists a message is
        ' shown but loading continues.
        cboProject = conset.FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & SeleProjectCodeS & " Order By ProjectCode", MainCon, "")
        If cboProject.Items.Count > 0 Then
            cboProject.Text = cboProject.Items(0)
        Else
            MsgBox("Project Name Empty")
        End If
        tp.SetToolTip(Me.CboCashCounter, "Cash Counter Name")
        If UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" _
            Or UCase(Trim(compcode)) = "SRR72" Or UCase(Trim(compcode)) = "SRR18" Then
            ' For these company codes the branch list comes from the comma list in the
            ' MULTYBRANCHCODE parameter, e.g. "3,7" gives BranchCode in(3,7). When that text is
            ' blank it falls back to Val of the default branch.
            CboBranch = conset.FillComboBox1(CboBranch, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(conset.DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "", 1)
        Else
            ' Otherwise only the branch of this node's active cash counter is listed; single
            ' quotes in the node id are doubled so the value stays inside its SQL string literal.
            CboBranch = conset.FillComboBox(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        End If
        ' The target branch always uses the node's own branch, whatever the company code.
        CboBranchTo = conset.FillComboBox(CboBranchTo, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select branchcode from cashcounter where node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "' and isnull(active,'')<>'N')", MainCon, "")
        CboCashCounter = conset.FillComboBox(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id='" & Replace(Trim(conset.Node_ID), "'", "''") & "'", MainCon, "")
        ' The branch is checked first, and Exit Sub on an empty branch list means no cash counter
        ' gets a default.
        If CboBranch.Items.Count > 0 Then
            CboBranch.Text = CboBranch.Items(0)
        Else
            MsgBox("Branch Name Empty")
            CboBranch.Focus()
            Exit Sub
        End If
        If CboCashCounter.Items.Count > 0 Then
            CboCashCounter.Text = CboCashCounter.Items(0)
        Else
            MsgBox("CashCounter Empty")
            CboCashCounter.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' Minimizing does not close the form, so FormClosed is not raised here; ViewSet is
        ' therefore called directly.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub OutStanding()

    End Sub
    Private Sub DateSessionValid()
        Dim odr As SqlClient.SqlDataReader
        ' Project 4 is written as a literal here rather than read from SeleProjectCodeS.
        odr = SKDATA("Select Max(CurDate) Dates from DateSession where ProjectCode=4", TranCon)
        If odr.Read = True Then
            ' Concatenating with empty strings turns a DBNull into "". Max over no matching rows
            ' returns one NULL row, so an empty DateSession takes the failure branch.
            If Trim("" & odr("Dates") & "") <> "" Then
                ' The date is formatted to a dd/MMM/yyyy string, and Value relies on implicit
                ' conversion back to a Date; StrDate keeps the string form.
                DtpTranDate.Value = Format(odr("Dates"), "dd/MMM/yyyy")
                StrDate = Format(odr("Dates"), "dd/MMM/yyyy")
                DateValid = True
            Else
                MsgBox("Date Session Failed")
                DateValid = False
                Me.Close()
            End If
        Else
            MsgBox("Date Session Failed")
            ' When no row is read, DateValid is left unchanged before the form closes.
            Me.Close()
        End If
        ' The reader is closed on every path, including after Me.Close, because Close does not
        ' leave this method.
        odr.Close()
    End Sub
End Class
