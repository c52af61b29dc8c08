' The complementory report's branch, date, grid and timer handlers, as its near copy
' FrmStockSummary has them.
Partial Public Class FrmComplementoryReport
    Inherits System.Windows.Forms.Form

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        ' Key code 13 is Enter, and it moves straight to the to date.
        If e.KeyCode = 13 Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then CmdView.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Once the main form's from date is later than its to date, the timer stops, the message
        ' shows, and End terminates the whole application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' This is the key help shown while the grid has focus.
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub

    ''' <summary>Ctrl+P prints (laser through the grid, or the 80-column print); F4 saves the grid for Excel.</summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Only Ctrl+P prints. Modifiers must equal Control alone, so Ctrl+Shift+P does nothing.
        If e.KeyCode = Windows.Forms.Keys.P AndAlso e.Modifiers = Windows.Forms.Keys.Control Then
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Ramesh") = vbYes Then
                ' The branch name is the text before the backquote, so "MAIN`1" gives "MAIN". Text
                ' without a backquote prints as ALL BRANCH.
                Dim BranchStr As String = If(InStr(Trim(CboBranch.Text), "`") > 0, Trim(Mid$(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)), "ALL BRANCH")
                Dim PrnStr As String = "COMPLEMENTORY REPORT [" & BranchStr & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' The grid is fitted to the page, and preview, page setup and print dialogs are
                ' shown. The page numbers go in the footer.
                Msf.PrintGrid("COMPLEMENTORYREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrnStr, "" & vbTab & vbTab & "Page {0} of {1}")
            Else
                ' Answering No, which is the default button, gives the fixed-width text print.
                P80col()
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim Save_Dlg As New SaveFileDialog
            Dim FilNam As String = ""
            Save_Dlg.Filter = "(*.xls)|*.xls"
            If Save_Dlg.ShowDialog = DialogResult.OK Then
                FilNam = Save_Dlg.FileName
            End If
            Save_Dlg.Dispose()
            ' A cancelled dialog leaves the name empty, so nothing is saved.
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header row too.
            Msf.SaveExcel(FilNam, "COMPLEMENTORYREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' Nothing comes back when Excel cannot be started. The file is already saved by then.
            Dim xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            Else
                xlApp.Workbooks.Open(FilNam)
                xlApp.Visible = True
            End If
        End If
    End Sub
End Class
