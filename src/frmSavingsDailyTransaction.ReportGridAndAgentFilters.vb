' Drives the report grid and the agent and staff filter controls on this form. Double-clicking a
' report row reads SavTran and SavTranL for that receipt and shows each flag's detail and amount
' in a message box. Keys on the grid send focus back to the scheme box, export the grid to an
' Excel file, or print it. The new-savings check box shows the filter controls only for certain
' company codes. Enter moves from the staff/agent type box to the agent box and then to OK, and F1
' in the agent box fills it from Operator or AgentMaster.
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid
Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    Private Sub MsfReport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.DoubleClick
        With MsfReport
            ' A negative Row means there is no current row, so there is nothing to look up.
            If .Row < 0 Then Exit Sub
            ' Columns 0 to 3 must hold a non-blank savings number, a nonzero receipt number, a
            ' non-blank date and a nonzero value. Any row missing one of these is ignored. Column
            ' 3 is only checked here and is not used in the query.
            If Trim(.Item(.Row, 0) & "") <> "" And Val(.Item(.Row, 1) & "") <> 0 And Trim(.Item(.Row, 2) & "") <> "" And Val(.Item(.Row, 3) & "") <> 0 Then
                Dim sSql = ""
                sSql = conset.SKPARAMCONTROL("SAVINGSCODE", "ParamLong")
                ' Val returns 0 for a missing or non-numeric parameter, so the lookup stops before
                ' it builds a query with an empty NOT IN list.
                If Val(sSql) = 0 Then
                    MsgBox("Please Set SAVINGSCODE in ParamControl")
                    Exit Sub
                End If
                ' The code is kept in savCode and placed in the NOT IN list, so transactions under
                ' that customer code are left out of the breakdown.
                savCode = Val(sSql)

                ' The same filter is applied to SavTran and, after UNION ALL, to SavTranL, so
                ' matching rows from both tables are listed. Single quotes in the cell text are
                ' doubled for the string literals. Rows with de = 'Y' are skipped, and each flag's
                ' description is the first matching row of the main database's Flag table.
                sSql = "Select  (select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) FlagDetails,Flag,Amount from SavTran D where SavNo='" & Replace(Trim(.Item(.Row, 0) & ""), "'", "''") & "' And RecIssNo=" & Val(.Item(.Row, 1) & "") & " and RecDate='" & Replace(Trim(.Item(.Row, 2) & ""), "'", "''") & "' and isnull(de,'')<>'Y'  and CusCode not in(" & savCode & ")"
                sSql = sSql & " union all " & _
                "Select  (select top 1 FlagDetail from " & conset.MAINDB & ".Dbo.Flag where Flag=D.Flag) FlagDetails,Flag,Amount from SavTranL D where SavNo='" & Replace(Trim(.Item(.Row, 0) & ""), "'", "''") & "' And RecIssNo=" & Val(.Item(.Row, 1) & "") & " and RecDate='" & Replace(Trim(.Item(.Row, 2) & ""), "'", "''") & "' and isnull(de,'')<>'Y'  and CusCode not in(" & savCode & ")"
                Dim RecTemp As System.Data.SqlClient.SqlDataReader = SKDATA(sSql, TranCon)
                ' sSql is reused as the message text, and rows are joined with CrLf. For example,
                ' two rows give "A : 100" and "B : 50" on separate lines.
                sSql = ""
                Do While RecTemp.Read = True
                    If Trim(sSql) <> "" Then sSql += vbCrLf
                    sSql += Trim(RecTemp.Item("FlagDetails") & "") & " : " & Val(RecTemp.Item("Amount") & "")
                Loop
                RecTemp.Close()
                ' No message appears when no row matches.
                If Trim(sSql) <> "" Then MsgBox(sSql)
            End If
        End With
    End Sub
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim SelectCondn As String = "", Ssql(20) As String
        If e.KeyCode = Keys.Escape Then
            ' Escape hands focus back to the scheme combo box.
            CboScheme.Focus()
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Save As SaveFileDialog = New SaveFileDialog()
            Dim FileToSave As String = ""
            Save.Filter = "(*.xls)|*.xls"
            If Save.ShowDialog() = DialogResult.OK Then
                FileToSave = Save.FileName
            End If
            Save.Dispose()
            ' Cancelling the dialog leaves FileToSave empty, so the export stops with a message.
            If Trim(FileToSave) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written with fixed cells so the headings are included, and only then
            ' opened in Excel. If Excel cannot be started, the saved file still remains.
            MsfReport.SaveExcel(FileToSave, "SAVINGSABSTRUCT", FileFlags.IncludeFixedCells)
            'Create Excel Conection
            Dim ExcelObj As Object = StartExcel()

            If ExcelObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            'Open Excel File_Path
            ExcelObj.Workbooks.Open(FileToSave)
            ExcelObj.Visible = True
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            ' Resets the page counter before a new print run.
            PagNo = 0
            ' Yes goes to SavOutStandingPrint, No prints the grid through its own preview, setup
            ' and print dialogs, and Cancel does nothing.
            Dim Ans As String = MsgBox("DOTMATRIX [YES]    LAZER PRINT [NO]   EXIT [CANCEL]", MsgBoxStyle.YesNoCancel, "M.RAJAN")
            If Ans = vbYes Then
                SavOutStandingPrint()
            ElseIf Ans = vbNo Then
                Dim Hdr As String = "", CoName As String = ""
                Hdr = "SAVINGS ABSTRUCT FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                CoName = ""
                Dim Pridoc As Printing.PrintDocument
                Pridoc = MsfReport.PrintParameters.PrintDocument
                With Pridoc.DefaultPageSettings
                    .Landscape = False
                    ' For the listed company codes the page is landscape, with a signature line in
                    ' the footer and a larger bottom margin. Margins are in hundredths of an inch.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                        CoName = "       Prepared                                                            Checked                                                            Recommand                                                            Authorised"
                        .Landscape = True
                        .Margins.Left = 100
                        .Margins.Top = 100
                        .Margins.Bottom = 300
                        .Margins.Right = 100
                    Else
                        .Margins.Left = 50
                        .Margins.Top = 100
                        .Margins.Bottom = 100
                        .Margins.Right = 10
                    End If
                End With
                ' Tabs split the footer into sections, and the grid fills {0} and {1} with the
                ' page number and the page count. CoName is blank for the other company codes, so
                ' only the page count shows.
                MsfReport.PrintGrid("SAVINGSABSTRUCT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, Hdr, CoName & vbTab & vbTab & "Page {0} of {1}")
            End If

        End If
    End Sub
    Private Sub ChkNewSavingsOnly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNewSavingsOnly.CheckedChanged
        ' For any other company code, the check box leaves the visibility of the agent controls
        ' unchanged.
        If VB.UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or VB.UCase(Trim(compcode)) = "SRR87" Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRAX" Or UCase(Trim(compcode)) = "SRRAY" Then
            If ChkNewSavingsOnly.Checked = True Then
                CboAgentStaff.Visible = True : CmbAgent.Visible = True
            Else
                CboAgentStaff.Visible = False : CmbAgent.Visible = False
            End If
        End If
    End Sub

    Private Sub ChkNewSavingsOnly_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNewSavingsOnly.KeyDown
    End Sub

    Private Sub CboAgentStaff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboAgentStaff.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboAgentStaff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboAgentStaff.KeyDown
        ' Key code 13 is Enter.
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
            ' The text "STAFF" in any letter case loads operators, and any other text loads
            ' agents. Both queries alias the columns as Name and Code and skip rows with de = 'Y'.
            ' The combo box returned by FillComboBox1 replaces CmbAgent.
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


End Class
