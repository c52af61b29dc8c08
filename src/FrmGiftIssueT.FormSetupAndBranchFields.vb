' Prepares the gift issue form when it opens and resets it for each new issue. Load reads
' parameters, lays out the savings list, sets both range dates to the server date and then
' triggers CmdAdd. CmdAdd takes its receipt date from the latest date session and closes the form
' when there is none. The branch, cash counter and scheme boxes share one pattern: Enter colours
' the box, GotFocus opens its drop-down, and Enter on a filled box moves on through branch, cash
' counter and project. VFrmGiftIssue is a shared flag that is true from Load until the form
' closes.
Imports System.Data.SqlClient
' The gift issue screen's start, new-entry and selection handlers, as SaveTran, CboScheme_KeyDown,
' CboSavNo_KeyDown and CmdView_Click read them, the way the sibling
' savings screens (frmSavNewSavings, FrmSavClosing, frmSavTransaction) do the same.
Partial Public Class FrmGiftIssueT
    Inherits System.Windows.Forms.Form

    Private Sub FrmGiftIssueT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        VFrmGiftIssue = True
        SkTimer.Enabled = True
        SchemeSelect = False
        ' SchemeSelect is True only when the parameter text is exactly "Y"; any other value leaves
        ' it False.
        If SKPARAMCONTROL("SCHEMESELECT", "PARAMTEXT") = "Y" Then SchemeSelect = True
        ' The instalment rows of a savings account are posted under this customer code.
        savCode = Val(SKPARAMCONTROL("SAVINGSCODE", "ParamLong"))
        PICTPATH = SKPARAMCONTROL("PICTUREPATH", "PARAMTEXT")
        PhotoPicture.Load(SKCurDir & "\sksun.jpg")
        ' Row layout as CboSavNo_KeyDown adds it: serial, savings number, amount, scheme, customer.
        With LstSavings
            .Items.Clear() : .Clear()
            .Columns.Add("No", 35, HorizontalAlignment.Right)
            .Columns.Add("Sav_No", 110, HorizontalAlignment.Left)
            .Columns.Add("Amount", 75, HorizontalAlignment.Right)
            .Columns.Add("Scheme", 0, HorizontalAlignment.Right)
            .Columns.Add("CusCode", 0, HorizontalAlignment.Right)
        End With
        ' Formatting to a day string and assigning it back drops the time of day, so both range
        ' ends fall at midnight of the server date.
        DtpFrDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        DtpToDate.Value = Format(ServerDate, "dd/MMM/yyyy")
        ' Load ends by running the new-entry reset, so the form opens ready for an issue, or
        ' closes there if no date session exists.
        CmdAdd.PerformClick()
    End Sub

    Private Sub FrmGiftIssueT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Width = 1020
        Me.Height = 650
        Me.KeyPreview = True
        Me.WindowState = FormWindowState.Normal
        For Each frm As Form In Application.OpenForms
            ' Forms whose Tag is "mainform" and this form itself stay as they are; every other
            ' open form is minimized.
            If Trim(frm.Tag) <> "mainform" And Trim(frm.Name) <> Me.Name Then frm.WindowState = FormWindowState.Minimized
        Next
    End Sub

    Private Sub FrmGiftIssueT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VFrmGiftIssue = False
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is switched off before the message box, because ticks keep arriving while the
        ' box is open and would stack more boxes. End then stops the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    ''' <summary>
    ''' A new gift issue: the lists, totals and entry boxes are emptied, the receipt date is the
    ''' latest date session of project 1, and the branch, cash counter, project and scheme lists
    ''' are filled again with their first entries chosen.
    ''' </summary>
    Private Sub CmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAdd.Click
        Dim Rs As SqlDataReader
        EntMode = 1
        Msf.Visible = False
        cls()
        LstSavings.Items.Clear()
        LstGift.Items.Clear()
        LstAdd.Items.Clear() : LstAdd.Clear()
        TxtSavAmount.Text = "" : TxtSavGiftValue.Text = "" : TxtSavQty.Text = ""
        TxtGiftQty.Text = "" : TxtTotGiftValue.Text = "" : TxtTotWt.Text = ""
        TxtNoIns.Text = ""
        CboSavNo.Items.Clear() : CboSavNo.Text = ""
        ' Max over no rows still returns one row with a null Dates, so Read succeeds and the
        ' empty-text test below sends that case to the failure branch.
        Rs = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", TranCon)
        If Rs.Read AndAlso Trim(Rs.Item("Dates") & "") <> "" Then
            DtpRecDate.Value = Format(Rs.Item("Dates"), "dd/MMM/yyyy")
            ' The reader is closed on both paths before the next query runs.
            Rs.Close()
        Else
            Rs.Close()
            MsgBox("Date Session Failed") : Me.Close() : Exit Sub
        End If
        ' The company code is bound as @CompCode rather than joined into the SQL text.
        CboBranch = SKFillCombo(CboBranch, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode in(select BranchCode from .dbo.Branch with (nolock) where compcode=@CompCode) order by BranchCode", MainCon, "", "@CompCode", Trim(compcode))
        CboCashCounter = SKFillCombo(CboCashCounter, "select CashCounter Name,CashcounterCode Code from CashCounter where isnull(Active,'')<>'N' and node_id=@Node_ID", MainCon, "", "@Node_ID", Trim(Node_ID))
        cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N' Order By ProjectCode", MainCon, "")
        CboScheme = FillComboBox(CboScheme, "select SchemeName Name,SchemeCode Code from Scheme where isnull(Active,'')<>'N' order by isnull(SchemeOrder,0),SchemeName", MainCon, "")
        ' A box whose list is empty keeps whatever text it already had.
        If CboBranch.Items.Count >= 1 Then CboBranch.Text = CboBranch.Items(0)
        If CboCashCounter.Items.Count >= 1 Then CboCashCounter.Text = CboCashCounter.Items(0)
        If cboProject.Items.Count >= 1 Then cboProject.Text = cboProject.Items(0)
        If CboScheme.Items.Count >= 1 Then CboScheme.Text = CboScheme.Items(0)
        ' Focusing the branch box fires its GotFocus handler, which opens the drop-down.
        CboBranch.Focus()
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboBranch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.GotFocus
        ' F4 opens the drop-down list of the combo box that has focus when the key is processed.
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty branch shows a message and keeps focus here; otherwise Enter moves to the
            ' cash counter box.
            If Trim(CboBranch.Text) <> "" Then CboCashCounter.Focus() Else MsgBox("Please Fill BranchName") : CboBranch.Focus()
        End If
    End Sub
    Private Sub CboCashCounter_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboCashCounter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCashCounter.GotFocus
        SendKeys.Send("{f4}")
    End Sub
    Private Sub CboCashCounter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCashCounter.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The same rule as for the branch box: only a filled cash counter moves focus on to
            ' the project box.
            If Trim(CboCashCounter.Text) <> "" Then cboProject.Focus() Else MsgBox("Please Fill CashCounter") : CboCashCounter.Focus()
        End If
    End Sub
    Private Sub CboScheme_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboScheme_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboScheme.GotFocus
        SendKeys.Send("{f4}")
    End Sub
End Class
