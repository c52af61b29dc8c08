' Sets up a daily transaction report form: on load it sizes the window, fills the metal,
' transaction type, party type and branch lists, and for some company codes presets filters and
' ticks the default branch. Which branches appear depends on the company code and, for other
' companies, on whether the session is the head office. The ledger box checks a typed party on
' Enter by reading the numeric code after the backtick and looking it up before moving focus. F1
' calls FillPartys instead. Exit minimizes the form and hands back to the main form, and a timer
' started at the end of load runs a license check.
Imports System.Data.SqlClient
Partial Public Class FrmDailyTransactionReport
    Inherits System.Windows.Forms.Form

    Private Sub FrmDailyTransactionReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = 1024
        Me.Height = 768
        CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal Order by Name", MainCon, "")
        With CboTranType
            .Items.Clear()
            ' Each entry holds a display name and a short code joined by a backtick, the same
            ' "text`code" form that the branch and ledger code splits on.
            .Items.Add("OTHERS`OT")
            .Items.Add("PURCHASE`PU")
            .Items.Add("PURCHASE RETURN`PR")
            .Items.Add("CREDIT NOTE`CN")
            .Items.Add("SALES`SA")
            .Items.Add("REPAIR`RE")
            .Items.Add("APPROVAL`AP")
            .Items.Add("MANUFACTURING`MF")
            .Items.Add("BRANCH`BR")
        End With
        With CboType
            .Items.Clear()
            .Items.Add("ALL")
            .Items.Add("CUSTOMERS")
            .Items.Add("DEALER")
            .Items.Add("SMITH")
            .Items.Add("VENDOR")
            ' "ALL" is the default party type.
            .Text = .Items(0)
        End With
        ' These company codes see every active branch; a null Active value counts as active
        ' because of isnull.
        If UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "NNNNN" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR09" Or UCase(Trim(compcode)) = "SRR13" Or UCase(Trim(compcode)) = "SRR14" Or UCase(Trim(compcode)) = "SRR15" Or UCase(Trim(compcode)) = "SRR16" Or UCase(Trim(compcode)) = "SRR17" Or UCase(Trim(compcode)) = "SRR18" Or UCase(Trim(compcode)) = "SRR19" Or UCase(Trim(compcode)) = "SRR20" Or UCase(Trim(compcode)) = "SRR21" Or UCase(Trim(compcode)) = "SRR22" Or UCase(Trim(compcode)) = "SRR23" Or UCase(Trim(compcode)) = "SRR72" Then
            ' Limits the list to the branch codes in the MULTYBRANCHCODE parameter, which is
            ' placed as is inside IN(...); if that parameter is blank, the numeric default branch
            ' is used instead.
            CboBranch = FillListView(CboBranch, 550, "Select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and BranchCode in(" & IIf(Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText")) = "", Val(DefaultBranch), Trim(SKPARAMCONTROL("MULTYBRANCHCODE", "ParamText"))) & ") ", MainCon, "")
        ElseIf UCase(Trim(compcode)) = "SRR18" Then
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "")
        Else
            ' For other companies, a session that is not the head office sees only the branch tied
            ' to its own company code, while the head office sees all active branches.
            If HeadOffice = False Then
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' and branchcode=(select BranchCode from .dbo.Branch with (nolock) where compcode='" & Trim(compcode) & "')", MainCon, "")
            Else
                CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
            End If
        End If
        ' For these companies the party type, metal and transaction type are preset, and the
        ' default branch is ticked.
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            Dim i As Integer
            CboType.Text = "VENDOR"
            CboMetal.Text = "GOLD"
            CboTranType.Text = "MANUFACTURING`MF"
            With CboBranch
                For i = 0 To .Items.Count - 1
                    ' Reads the text after the first backtick as the branch code; for an item text
                    ' "MAIN`3", InStr gives 5, Mid from 6 gives "3", and the item is ticked when
                    ' DefaultBranch is 3.
                    If Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) = Val(DefaultBranch) Then
                        .Items(i).Checked = True
                    End If
                Next
            End With
        ElseIf UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            Dim i As Integer
            With CboBranch
                For i = 0 To .Items.Count - 1
                    If Val(Trim(Mid(CboBranch.Items(i).Text, InStr(Trim(CboBranch.Items(i).Text), "`") + 1))) = Val(DefaultBranch) Then
                        .Items(i).Checked = True
                    End If
                Next
            End With
            ' Refresh repaints the checkbox at once.
            ChkClosing.Checked = True
            ChkClosing.Refresh()
            CmbLedger.Text = "ALL"
        End If
        ' The timer starts only after all lists are filled.
        SkTimer.Enabled = True
    End Sub
    Private Sub CmbLedger_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbLedger_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbLedger.GotFocus
        ' Sending F4 opens the drop-down as soon as the box gets focus.
        SendKeys.Send("{F4}")
    End Sub
    Private Sub CmbLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbLedger.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' "ALL" needs no party check, so focus goes straight to the from-date.
            If Trim(CmbLedger.Text) = "ALL" Then
                DtpFrDate.Focus()
                Exit Sub
            End If
            ' The code after the backtick must be nonzero; for example, "RAVI`12" gives 12, while
            ' text with no backtick usually gives 0 and is rejected.
            If Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))) = 0 Then
                MsgBox("Party Name Invalid")
                CmbLedger.Focus()
                Exit Sub
            End If
            ' The party code must exist in AcHeadMaster on the transaction connection; if no row
            ' is found, the entry is rejected and focus stays here.
            MainForm.StrSql = New SqlCommand("select * from AcHeadMaster where cuscode=" & Val(Trim((Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1)))).ToString, TranCon)
            ' State is nonzero when the connection is open, so an open connection is closed first,
            ' because opening an already open connection throws.
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            If MainForm.RSS.Read = False Then
                MainForm.RSS.Close()
                MsgBox("Party Name Invalid")
                CmbLedger.Focus()
                Exit Sub
            End If
            MainForm.RSS.Close()
            ' The same code is queried in Customer on the main connection before focus moves on.
            MainForm.StrSql = New SqlCommand("select * from Customer where cuscode=" & Val(Trim(Mid(CmbLedger.Text, InStr(Trim(CmbLedger.Text), "`") + 1))).ToString, MainCon)
            If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            MainForm.RSS.Close()
            ChkCategoryWiseOld.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            FillPartys()
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, so it keeps its selections, and the main
        ' form's picture and view are restored.
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' If this check triggers, the timer stops, a message is shown, and End ends the whole
        ' application.
        If MainForm.DtpFrDate.Value > MainForm.DtpFrDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
