' Handles keyboard, mouse and focus events for a cash counter report form whose filter fields are
' a branch list, a date range, a counter selector and three check boxes. Pressing Enter moves
' focus along two chains: branch, from date, to date, counter; and opening, summary, counter
' summary, view button. Every handled field is tinted aqua while it has focus and returns to white
' or transparent on leave through BackColorSk. On the MsfReport grid, Ctrl+P prints, F4 exports to
' Excel, and Enter on a journal row opens FrmJournalTallyMethod loaded with that entry's lines.
' When ChkSummary is checked, double-clicking a report row fills MsfDetail with per-bill-type
' totals for that row's counter.
Partial Public Class FrmCashCounterSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one key action runs per press, checked in this order: Ctrl+P, then F4, then Enter.
    ''' IBttnCtrl is 1 only when Control is the sole modifier, so Ctrl+Shift+P does not print.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        Dim IBttnCtrl As Integer
        IBttnCtrl = If(e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control, 1, 0)

        If IBttnCtrl = 1 Then
            Dim pd As Printing.PrintDocument = MsfReport.PrintParameters.PrintDocument
            Dim pgSet As Printing.PageSettings
            ' The page settings come from the grid's own print document, so the orientation and
            ' margins set below apply to the PrintGrid call. PageSettings margins are in
            ' hundredths of an inch, so 100 is one inch.
            pgSet = pd.DefaultPageSettings
            pgSet.Landscape = False
            Dim strtitle As String
            Dim strCmpTitle As String
            strtitle = ""
            strCmpTitle = ""
            strtitle = "CASH COUNTER FROM  " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim Strline As String = ""
            ' For these company codes the footer gets a signature row, and the bottom margin is
            ' widened to 300 to leave room for it. Every other code gets an empty Strline and
            ' narrower side margins.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                Strline = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                pgSet.Margins.Left = 100 : pgSet.Margins.Top = 100 : pgSet.Margins.Bottom = 300 : pgSet.Margins.Right = 100
            Else
                pgSet.Margins.Left = 50 : pgSet.Margins.Top = 100 : pgSet.Margins.Bottom = 100 : pgSet.Margins.Right = 10
            End If
            pgSet = Nothing
            ' In the footer argument, tabs separate the left, centre and right parts, so Strline
            ' goes on the left and the page counter on the right. {0} and {1} are filled with the
            ' page number and page count. The flags show the page setup, preview and print dialogs
            ' and scale the grid to the page width.
            MsfReport.PrintGrid("CASHCOUNTER", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, strtitle, Strline & vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim oFileDiag As New SaveFileDialog()
            Dim sFile As String = ""
            oFileDiag.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, sFile stays empty and the check below stops the export
            ' before anything is written.
            If oFileDiag.ShowDialog() = DialogResult.OK Then
                sFile = oFileDiag.FileName

            End If
            oFileDiag.Dispose()
            If Trim(sFile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The grid is written to the chosen file first, fixed cells included, so the header
            ' row is kept. Excel is then started only to open that saved file. If Excel is
            ' missing, the file is still on disk.
            MsfReport.SaveExcel(sFile, "CASHCOUNTER", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim oApp As Object
            oApp = StartExcel()
            If oApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine." & " This operation requires MS Excel to be installed on" & " this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' oApp is late bound, so Workbooks.Open and Visible are resolved at run time against
            ' the Excel automation object.
            oApp.Workbooks.Open(sFile)
            oApp.Visible = True
        ElseIf e.KeyCode = Keys.Enter Then
            With MsfReport

                ' Only rows whose columns 12 and 13 mark a journal entry open the journal form.
                ' Enter on any other row does nothing except mark the key handled.
                If Trim(.Item(.Row, 12)) = "JNAL" And Trim(.Item(.Row, 13)) = "JOURNAL ENTRY" Then
                    MainForm.VISIBLES()
                    ' VFrmJournalTallyMethod records that the journal form is already shown, so
                    ' Show is called only once. Later visits just restore the form to Normal size.
                    If VFrmJournalTallyMethod = False Then
                        FrmJournalTallyMethod.Show()
                    End If
                    VFrmJournalTallyMethod = True
                    FrmJournalTallyMethod.WindowState = FormWindowState.Normal
                    Dim TrnCon As New SqlClient.SqlConnection
                    If TrnCon.State Then TrnCon.Close()
                    TrnCon.ConnectionString = MainStr
                    TrnCon.Open()
                    ' The per-node table SKCashBank plus Node_ID is passed to SKCLEAR before
                    ' SKCREATE runs a SELECT INTO with the same name. This keeps each node's
                    ' working table separate. The row's key values come from grid columns: 1 is
                    ' the date (also copied out as REDate), 9 is RecIssNo, 8 is RefNo, 10 is
                    ' YearControl and 11 is Branch. Text values have single quotes doubled. Val
                    ' turns a non-numeric cell into 0. Rows flagged de='Y' or AdjFlag='A' are left
                    ' out.
                    SKCLEAR("SKCashBank" & Node_ID, TranCon)
                    SKCREATE("Select CusName,Amount,RecIss,RecIssNo,RefNo,Weight,Remarks,Rate,BillNo,BillDate,ChqNo,Chqdate,YearControl,D.ProjectCode,D.Branch,IssBranch,Node_ID,RecIssType,D.De,D.Cuscode,'" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "' REDate  into SKCashBank" & Node_ID & " from dpurchase d inner join " & MAINDB & ".dbo.Customer C on C.Cuscode=D.Cuscode where RDate='" & Replace(Trim(.Item(.Row, 1)), "'", "''") & "' and isnull(d.de,'')<>'Y' " & _
                     " and isnull(d.AdjFlag,'')<>'A' and d.EntryPoint='JOURNAL ENTRY' and RecIssNo=" & Val(.Item(.Row, 9)) & " and RefNo=" & Val(.Item(.Row, 8)) & " and YearControl='" & Replace(Trim(.Item(.Row, 10)), "'", "''") & "' and D.Branch=" & Val(.Item(.Row, 11)), TranCon)
                    ' The lines are read back sorted by YearControl, RefNo, RecIssNo and RecIss so
                    ' the journal grid lists them in posting order.
                    Dim da1 As New SqlClient.SqlDataAdapter("select * from SKCashBank" & Node_ID & " order by YearControl,RefNo,RecIssNo,RecIss", TranCon)
                    Dim ds1 As New DataSet
                    da1.Fill(ds1, "SKCashBank" & Node_ID)
                    TrnCon.Close()
                    With FrmJournalTallyMethod.DataGrid.ColumnHeadersDefaultCellStyle
                        .Alignment = DataGridViewContentAlignment.TopLeft
                        .BackColor = Color.Yellow
                        .ForeColor = Color.Red
                        .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
                    End With
                    With FrmJournalTallyMethod.DataGrid
                        .Visible = True
                        .Left = 6 : .Top = 93 : .Height = 550 : .Width = 1000
                        .DataSource = ds1.Tables("SKCashBank" & Node_ID) : .Refresh()
                        ' Columns 0 to 7 follow the SELECT order, so CusName is widest while
                        ' RefNo, Weight and Rate are hidden. The loop below hides column 12 and
                        ' every later column, leaving columns 8 to 11 as they are.
                        .Columns(0).Width = 250 : .Columns(1).Width = 75 : .Columns(2).Width = 25 : .Columns(3).Width = 75 : .Columns(4).Visible = False : .Columns(5).Visible = False : .Columns(6).Width = 150 : .Columns(7).Visible = False
                        Dim I As Integer = 0
                        For I = 12 To .ColumnCount - 1
                            .Columns(I).Visible = False
                        Next
                        .Focus()
                        ' Focus moves to the journal grid, and its KeyDown handler is called
                        ' directly so the grid reacts as if a key had been pressed there.
                        FrmJournalTallyMethod.DataGrid_KeyDown(FrmJournalTallyMethod.DataGrid, E1)
                    End With
                End If
            End With
            ' Any Enter on the report grid is marked handled, whether or not the row was a journal
            ' entry, so the grid does not apply its own Enter handling.
            e.Handled = True
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboCashCounter.Focus()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Str is late bound, so any control with a BackColor property can be passed. Pattern 1 gives
    ''' aqua (used on enter), 2 gives transparent (used on leaving the two check boxes) and any
    ''' other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        ElseIf Pattern = 2 Then
            Str.backcolor = Color.Transparent
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub ChkCashCounterSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCashCounterSummary.CheckedChanged

    End Sub

    Private Sub ChkCashCounterSummary_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCashCounterSummary.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub ChkCashCounterSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCashCounterSummary.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub ChkCashCounterSummary_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCashCounterSummary.Leave
        BackColorSk(sender, 0)

    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 replaces CboBranch with the list that FillListView returns. It is built from
            ' active branches, meaning rows whose Active is not 'N', and each shows a name and a
            ' code.
            CboBranch = FillListView(CboBranch, 550, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(Active,'')<>'N' ", MainCon, "")
        End If

    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        ' A user outside the head office must tick at least one branch. Otherwise focus goes back
        ' to the list and the aqua tint stays, because BackColorSk is skipped.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then
            MsgBox("Invalid Branch Selection")
            CboBranch.Focus()
            Exit Sub
        Else
            BackColorSk(sender, 0)
        End If
    End Sub

    Private Sub DtpFrDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpFrDate.ValueChanged

    End Sub

    Private Sub ChkOpening_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.CheckedChanged

    End Sub

    Private Sub ChkOpening_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub ChkOpening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpening.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkSummary.Focus()
        End If

    End Sub

    Private Sub ChkOpening_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpening.Leave
        BackColorSk(sender, 2)

    End Sub

    Private Sub ChkSummary_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.Enter
        BackColorSk(sender, 1)

    End Sub

    Private Sub ChkSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSummary.KeyDown
        If e.KeyCode = Keys.Enter Then
            ChkCashCounterSummary.Focus()
        End If

    End Sub

    Private Sub ChkSummary_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.Leave
        BackColorSk(sender, 2)

    End Sub

    Private Sub ChkSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSummary.CheckedChanged

    End Sub

    Private Sub DtpToDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DtpToDate.ValueChanged

    End Sub

    Private Sub MsfReport_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MsfReport.MouseDoubleClick
        ' The detail view is built only in summary mode. In other modes a double-click does
        ' nothing.
        If ChkSummary.Checked = True Then
            Dim CnDbl As SqlClient.SqlConnection
            Dim DaDbl As SqlClient.SqlDataAdapter
            Dim DsDbl As DataSet
            Dim StrSkDbl As String
            ' Each rate is split by sign over the date range: a positive Amount adds to Credit,
            ' and a negative one adds its absolute value to Debit. For example, +500 and -200 for
            ' one bill type give Credit 500, Debit 200 and Balance 300. Per-bill-type rows carry
            ' Sno 1.
            StrSkDbl = "Select BillType, CounterName,CashCounterCode, SUM(case when  RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then Amount else 0 end) Opening, SUM(case when isnull(Amount,0)>0 AND RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount else 0 end) Credit, SUM(case when isnull(Amount,0)<0  AND RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount*-1 else 0 end) Debit, SUM(Amount) Balance,1 Sno from SKSavDays" & Trim(Node_ID) & ""
            StrSkDbl += " where CounterName=@CounterName and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            StrSkDbl += " group by CounterName,CashCounterCode,billtype "
            ' The union adds one TOTAL row per counter with Sno 99. Ordering by CounterName and
            ' then Sno places it after that counter's bill-type rows.
            StrSkDbl += " Union all Select 'TOTAL' BillType,CounterName,CashCounterCode," & _
                "SUM(case when  RDate <'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' then " & _
                "Amount else 0 end) Opening, SUM(case when isnull(Amount,0)>0 AND RDate Between " & _
                "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount else 0 end) Credit," & _
                " SUM(case when isnull(Amount,0)<0  AND RDate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' then Amount*-1 else 0 end) Debit, SUM(Amount) Balance,99 Sno from SKSavDays" & Trim(Node_ID)
            StrSkDbl += " where CounterName=@CounterName and RDate between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' "

            StrSkDbl += " group by CounterName,CashCounterCode "
            StrSkDbl += " Order by CounterName,Sno "

            CnDbl = New SqlClient.SqlConnection
            If CnDbl.State Then CnDbl.Close()
            CnDbl.ConnectionString = RepTranStr
            CnDbl.Open()
            DaDbl = New SqlClient.SqlDataAdapter(StrSkDbl, CnDbl)
            ' The counter name from column 3 of the current report row is passed as a parameter.
            ' The dates are written into the SQL text in dd/MMM/yyyy form.
            DaDbl.SelectCommand.Parameters.AddWithValue("@CounterName", Trim(MsfReport.Item(MsfReport.Row, 3)))
            DsDbl = New DataSet
            DaDbl.Fill(DsDbl, "SKSavDaysVDbl" & Node_ID)
            CnDbl.Close()
            With MsfDetail
                .Visible = True
                .Left = 750
                .Width = 500
                .DataSource = DsDbl.Tables("SKSavDaysVDbl" & Node_ID)
                .Refresh()
                ' Column 0 is the grid's fixed column, so the data columns follow the query order
                ' from index 1. Only BillType, Credit and Debit stay visible.
                .Cols(0).Visible = False
                .Cols(1).Width = 150
                .Cols(2).Visible = False
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Cols(5).Width = 150
                .Cols(6).Width = 150
                .Cols(7).Visible = False
                .Cols(8).Visible = False
                .Focus()
                Dim Rw As Integer
                Dim Col As Integer
                Dim RoseCel As C1.Win.C1FlexGrid.CellStyle = Nothing
                ' Rows whose Sno is 99 are the TOTAL rows, and every cell in them gets the pink
                ' Rose style so the totals stand out.
                RoseCel = .Styles.Add("Rose")
                RoseCel.BackColor = Color.LightPink
                For Rw = 1 To .Rows.Count - 1
                    If Val(.Item(Rw, "Sno") & "") = 99 Then
                        For Col = 0 To .Cols.Count - 1
                            .SetCellStyle(Rw, Col, RoseCel)
                        Next
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub MsfReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfReport.Click

    End Sub

    Private Sub MsfDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfDetail.Click

    End Sub
End Class
