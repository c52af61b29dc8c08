' Keyboard and focus handlers, list highlighting, and the report grid's open, export and print
' actions for the savings abstract screen. Enter moves focus from field to field toward CmdOk, and
' Enter on CmdOk runs CmdOk_Click directly. List controls turn aqua on entry and white on exit
' through BackColorSk. F1 on CmbAgent loads agents or staff, whose codes CmdOk_Click later reads.
' On the grid, a double-click opens the row's savings ledger, F4 exports to Excel and Ctrl+P
' prints, while CompanyHeadSum writes a page heading that shares PagNo and LineCount with the
' dot-matrix print.
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
' The abstract report's helpers and handlers, the way its sibling
' frmSavingsDailyTransaction has them.
Partial Public Class frmSavingsAbstruct
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The call is late-bound, so any control with a BackColor property works. Pattern 1 gives aqua
    ''' for the focused control, and any other value resets it to white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = Color.Aqua Else Str.backcolor = Color.White
    End Sub

    ''' <summary>The summary page heading of the dot-matrix print (SavOutStandingPrint).</summary>
    Private Sub CompanyHeadSum()
        ' PagNo is raised before it is printed, so a count reset to 0 gives Page : 1 on the next
        ' heading. LineCount restarts at 1 after the first line and counts each line written: it
        ' ends at 5 with all five company lines blank and at 10 with all of them present.
        PagNo = PagNo + 1
        PrintLine(1, Chr(27) & "CG")
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & conset.COM & " SAVINGS")
        LineCount = LineCount + 1
        ' Each address line is written, and counted, only when it is not blank.
        If Not Trim(conset.add1) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add1) : LineCount = LineCount + 1
        If Not Trim(conset.add2) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add2) : LineCount = LineCount + 1
        If Not Trim(conset.area) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.area) : LineCount = LineCount + 1
        If Not Trim(conset.city) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.city) : LineCount = LineCount + 1
        If Not Trim(conset.phone) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.phone) : LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "Abstruct Report")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "DATE " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " - " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & " Page : " & PagNo)
        LineCount = LineCount + 1
    End Sub

    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        ' Calls the click handler itself, so Enter on the button produces the report just as a
        ' click does.
        If e.KeyCode = Keys.Enter Then CmdOk_Click(CmdOk, e)
    End Sub
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimised rather than closed, so its selections and grid stay as they were.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet() : MainForm.ViewSet()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Interval is set on every tick, so after the first tick the user name and clock refresh
        ' every 100 ms.
        Timer1.Interval = 100
        LblUserName.Text = UserName
        LblUserName.Refresh()
        LblDateTime.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & System.DateTime.Now.ToLongTimeString
        LblDateTime.Refresh()
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is stopped before the message box so it cannot raise the message again, and
        ' End then terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub

    ' The receipt-type list sits between the branch list and the dates.
    Private Sub LstRecdType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstRecdType.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub LstRecdType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstRecdType.KeyDown
        If e.KeyCode = Keys.Enter Then DtpFrDate.Focus()
    End Sub
    Private Sub LstRecdType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstRecdType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub ChkNewSavingsOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNewSavingsOnly.CheckedChanged
        ' Only for the listed company codes does this check show or hide the agent and staff
        ' selectors. For any other code their visibility is left unchanged.
        If VB.UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or VB.UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            If ChkNewSavingsOnly.Checked = True Then
                CboAgentStaff.Visible = True : CmbAgent.Visible = True
            Else
                CboAgentStaff.Visible = False : CmbAgent.Visible = False
            End If
        End If
    End Sub
    Private Sub CboAgentStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgentStaff.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CboAgentStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAgentStaff.KeyDown
        If e.KeyCode = 13 Then CmbAgent.Focus()
    End Sub
    Private Sub CboAgentStaff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgentStaff.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmbAgent_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAgent.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub CmbAgent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbAgent.KeyDown
        If e.KeyCode = 13 Then
            CmdOk.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' STAFF loads operators, and any other selector text loads agents. Both lists skip
            ' rows marked de='Y' and are sorted by name. CmdOk_Click takes the number after a
            ' backquote in the chosen text as the agent or staff code.
            If UCase(Trim(CboAgentStaff.Text)) = "STAFF" Then
                CmbAgent = conset.FillComboBox1(CmbAgent, "select OperName Name,Oper_Code Code from Operator where isnull(de,'')<>'Y' order by Name", conset.MainCon, "ALL", 1)
            Else
                CmbAgent = conset.FillComboBox1(CmbAgent, "select AgentName Name,AgentCode Code from AgentMaster where isnull(de,'')<>'Y' order by Name", conset.MainCon, "ALL", 1)
            End If
        End If
    End Sub
    Private Sub CmbAgent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAgent.Leave
        BackColorSk(sender, 0)
    End Sub

    ''' <summary>
    ''' A member row (one with a savings number) opens that savings account's ledger, as the
    ''' closed-savings report does; closing the ledger comes back here (ReturnSet SAVABSTRUCT).
    ''' </summary>
    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        Dim SavNoCol As Integer = -1
        With MsfReport
            If .Row < .Rows.Fixed Or .Rows.Fixed = 0 Then Exit Sub
            ' The SavNo column is found by its header text in row 0. The pending layout has SAV_NO
            ' at column 3 and the new-savings layout has it at column 2. The agent-by-scheme grid
            ' has neither header, so a double-click there does nothing.
            For c As Integer = 0 To .Cols.Count - 1
                If UCase(Trim(.Item(0, c) & "")) = "SAV_NO" Or UCase(Trim(.Item(0, c) & "")) = "SAVNO" Then SavNoCol = c : Exit For
            Next
            If SavNoCol < 0 Then Exit Sub
            ' A blank SavNo cell ends the handler before any other form is touched.
            If Trim(.Item(.Row, SavNoCol) & "") = "" Then Exit Sub
            ReturnSet = "SAVABSTRUCT"
            MainForm.Picture1.Visible = False
            MainForm.VISIBLES()
            If FrmSavCustomerLedger.Visible = False Then
                FrmSavCustomerLedger.Show()
            Else
                FrmSavCustomerLedger.WindowState = FormWindowState.Normal
                FrmSavCustomerLedger.BringToFront()
            End If
            ' The ledger is shown first, then its SavNo box is filled and its Enter handler is
            ' called, so it loads the account as if the number had been typed.
            FrmSavCustomerLedger.CboSavNo.Text = Trim(.Item(.Row, SavNoCol) & "")
            FrmSavCustomerLedger.CboSavNo_KeyDown(FrmSavCustomerLedger.CboSavNo, New KeyEventArgs(Keys.Enter))
        End With
    End Sub

    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Keys.Escape Then
            CboScheme.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            ' A cancelled dialog leaves FileToSave empty, which ends with the invalid-file message
            ' before anything is written.
            Dim Save As SaveFileDialog = New SaveFileDialog()
            Dim FileToSave As String = ""
            Save.Filter = "(*.xls)|*.xls"
            If Save.ShowDialog() = DialogResult.OK Then
                FileToSave = Save.FileName
            End If
            Save.Dispose()
            If Trim(FileToSave) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Fixed rows are saved too. Excel is started only after the save, so the file exists
            ' even when Excel is missing.
            MsfReport.SaveExcel(FileToSave, "SAVINGSABSTRUCT", FileFlags.IncludeFixedCells)
            Dim ExcelObj As Object = StartExcel()
            If ExcelObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            ExcelObj.Workbooks.Open(FileToSave)
            ExcelObj.Visible = True
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            PagNo = 0
            ' Yes prints the dot-matrix report, No prints the grid, and Cancel does nothing. PagNo
            ' is reset first, so page numbering starts again.
            Dim Ans As String = MsgBox("DOTMATRIX [YES]    LAZER PRINT [NO]   EXIT [CANCEL]", MsgBoxStyle.YesNoCancel, "M.RAJAN")
            If Ans = vbYes Then
                SavOutStandingPrint()
            ElseIf Ans = vbNo Then
                Dim Hdr As String = "SAVINGS ABSTRUCT FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                With MsfReport.PrintParameters.PrintDocument.DefaultPageSettings
                    .Landscape = False
                    ' Margins are in hundredths of an inch, so 50 gives half an inch on the left.
                    .Margins.Left = 50 : .Margins.Top = 100 : .Margins.Bottom = 100 : .Margins.Right = 10
                End With
                ' The grid is scaled to the page width, and the preview, page setup and print
                ' dialogs are all shown. The footer fills {0} with the page number and {1} with
                ' the page count.
                MsfReport.PrintGrid("SAVINGSABSTRUCT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Hdr, vbTab & vbTab & "Page {0} of {1}")
            End If
        End If
    End Sub
End Class
