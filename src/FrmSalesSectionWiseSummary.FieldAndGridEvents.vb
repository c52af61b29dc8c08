' Drives keyboard navigation and grid output for a section-wise sales summary screen. Pressing
' Enter moves focus from section name to branch, from date, to date and then the view button. The
' branch box turns aqua while focused and shows its key help. On the grid, Ctrl+P prints it with a
' heading built from the branch and date range, F4 saves it as an .xls file and opens that in
' Excel, and Escape clears the lot list and returns to the from date. A timer ends the program
' once the main form's from date passes its to date.
Partial Public Class FrmSalesSectionWiseSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escape resets this flag to False and EntMode to 1.
    ''' </summary>
    Dim DataFind As Boolean
    Dim EntMode As Integer

    ''' <summary>
    ''' Str is late-bound, so any control with a backcolor property works. Pattern 1 gives aqua and
    ''' every other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
        LblHelp.Text = "[F1] REFRESH [F4] EXPAND/SHRINK"
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            CmdView.Focus()
        End If
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer is switched off before the message box so further ticks cannot raise more
        ' boxes while it is open. End then stops the whole program at once.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim PrnStr As String = ""
            Dim BranchHead As String = ""
            If Trim(CboBranch.Text) <> "" Then
                ' Only the text before the first backtick goes in the heading, e.g. "MAIN`01"
                ' prints as "MAIN"; text without a backtick prints whole.
                BranchHead = Trim(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text) & "`", "`") - 1))
            Else
                BranchHead = "ALL BRANCH"
            End If
            PrnStr = "SECTION WISE SALES SUMMARY [" & BranchHead & "] Date " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' The header string is the print title. In the footer, {0} and {1} become the page
            ' number and page count, placed after two tabs.
            Msf.PrintGrid("SECTIONWISESALESSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrnStr, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim D As New SaveFileDialog()
            Dim FileName As String = ""
            D.Filter = "(*.xls)|*.xls"
            If D.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = D.FileName
            Else
            End If
            D.Dispose()
            ' A cancelled dialog leaves FileName empty, which lands here.
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' The file is written before the check for Excel, so it stays on disk even when Excel
            ' is missing.
            Msf.SaveExcel(FileName, "SECTIONWISESALESSUMMARY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlapp As Object
            Try
                ' CreateObject throws when Excel is not registered. Catching the error turns that
                ' into Nothing for the check below.
                xlapp = CreateObject("Excel.Application")
            Catch ex As Exception
                xlapp = Nothing
            End Try
            If xlapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlapp.Workbooks.Open(FileName)
            xlapp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            DtpFrDate.Focus()
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press handled stops typed characters from reaching the grid.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Enter moves from the section name to the branch box.
    ''' </summary>
    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSectionName.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub
End Class
