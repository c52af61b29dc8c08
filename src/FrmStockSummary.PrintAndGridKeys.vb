' Handlers for the stock summary grid form that drive printing and Excel export from grid keys.
' Ctrl+P either prints the grid through its own preview and print dialogs under a branch title, or
' runs P80col, which writes a text report to file number 1 with CompanyHead as each page header
' and sends it to Prn through a batch file. F4 saves the grid as an xls file and opens it in
' Excel, and Escape clears the lot list for a new query. CompanyHead uses file number 1 without
' opening it, so it may only be called while P80col holds that file open.
Partial Public Class FrmStockSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In this file these are only assigned, by the Escape branch of Msf_KeyDown.
    ''' </summary>
    Dim DataFind As Boolean
    Dim EntMode As Integer

    ''' <summary>
    ''' Str is late-bound, so any object with a BackColor property works. The branch box's Enter and
    ''' Leave handlers pass 1 and 0, so the focused box shows aqua and turns white again on leaving.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        '1 for Enter Leave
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
        ' Key code 13 is Enter, so Enter moves from the branch box to the to date, and from there
        ' on to the view button.
        If e.KeyCode = 13 Then
            DtpToDate.Focus()
        End If
    End Sub
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = 13 Then
            CmdView.Focus()
        End If
    End Sub
    Private Sub SkTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' The timer stops before the message so it is not raised again. End then terminates the
        ' process without running form closing events.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub
    Private Sub CompanyHead()
        Dim StockLine As String = ""
        Dim StockLine1 As String = ""
        Dim FullStrArr(20) As String
        Dim TotalWt As Double = 0, AccWt As Double = 0, Pcs As Double = 0
        Dim I As Integer = 0, LineCount As Integer = 0
        Dim LL As String = ""
        ' The Chr(27) sequences are written ahead of the title on every page, since P80col calls
        ' this again after each form feed.
        PrintLine(1, Chr(27) + "C" + Chr(71))
        PrintLine(1, Chr(27) + Chr(18))
        PrintLine(1, Chr(27) + Chr(106) + Chr(180))
        PrintLine(1, Chr(27) + Chr(106) + Chr(180))
        PrintLine(1, Chr(27) + Chr(106) + Chr(90))
        PrintLine(1, Chr(27) + Chr(106) + Chr(90))
        StockLine1 = "STOCK REPORT"
        PrintLine(1, Chr(27) + Chr(14) + Trim(StockLine1))
        StockLine1 = "Date: " & Now.ToString
        PrintLine(1, Chr(27) + Chr(18) + StockLine1)
        PrintLine(1, Chr(27) + Chr(15))
        With Msf
            ' The header text comes from fixed row 0, columns 2 to 14. The widths 26 + 1 + 7 + 10
            ' + 10 + 7 + 10 + 10 + 7 + 10 + 10 + 7 + 10 + 11 give 136 characters, the same layout
            ' P80col uses for data rows.
            FullStrArr(0) = LSet(.Item(0, 2), 26)
            FullStrArr(1) = RSet(.Item(0, 3), 7)
            FullStrArr(2) = RSet(.Item(0, 4), 10)
            FullStrArr(3) = RSet(.Item(0, 5), 10)
            FullStrArr(4) = RSet(.Item(0, 6), 7)
            FullStrArr(5) = RSet(.Item(0, 7), 10)
            FullStrArr(6) = RSet(.Item(0, 8), 10)
            FullStrArr(7) = RSet(.Item(0, 9), 7)
            FullStrArr(8) = RSet(.Item(0, 10), 10)
            FullStrArr(9) = RSet(.Item(0, 11), 10)
            FullStrArr(10) = RSet(.Item(0, 12), 7)
            FullStrArr(11) = RSet(.Item(0, 13), 10)
            FullStrArr(12) = RSet(.Item(0, 14), 11)
        End With
        StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, StockLine)
        PrintLine(1, FullStrArr(0) & Space(1) & FullStrArr(1) & FullStrArr(2) & FullStrArr(3) & FullStrArr(4) & FullStrArr(5) & FullStrArr(6) & FullStrArr(7) & FullStrArr(8) & FullStrArr(9) & FullStrArr(10) & FullStrArr(11) & FullStrArr(12))
        StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, StockLine)
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control alone, so Ctrl+Shift+P does not match.
        If e.KeyCode = Windows.Forms.Keys.P AndAlso e.Modifiers = Windows.Forms.Keys.Control Then
            ' DefaultButton2 makes No the default, so pressing Enter at this prompt goes to the
            ' text print in P80col.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "P.Ramesh") = vbYes Then
                Dim PrnStr As String = ""
                Dim BranchStr As String = ""
                If Trim(CboBranch.Text) <> "" Then
                    ' Appending a backtick guarantees that InStr finds one. "MAIN`01" gives
                    ' "MAIN", and plain "MAIN" finds the added backtick at 5 and keeps all 4
                    ' characters.
                    BranchStr = Trim(Mid$(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text) & "`", "`") - 1))
                Else
                    BranchStr = "ALL BRANCH"
                End If
                PrnStr = "STOCK SUMMARY [" & BranchStr & "] AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' The two tabs place the page text in the third section of the footer. {0} is the
                ' page number and {1} is the page count.
                Msf.PrintGrid("STOCKSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PrnStr, "" & vbTab & vbTab & "Page {0} of {1}")
            Else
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
            ' Cancelling the dialog leaves FilNam empty and ends the export here.
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub
            ' The grid is written to disk before Excel is started, so the file exists even when
            ' Excel cannot be opened.
            Msf.SaveExcel(FilNam, "STOCKSTATEMENT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            Else
                xlApp.Workbooks.Open(FilNam)
                xlApp.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear() : CboLot.Text = ""
            DtpFrDate.Focus()
        End If
    End Sub
    Private Sub P80col()
        Dim StockLine As String = ""
        Dim StockLine1 As String = ""
        Dim FullStrArr(20) As String
        Dim TotalWt As Double = 0, AccWt As Double = 0, Pcs As Double = 0
        Dim I As Integer = 0, LineCount As Integer = 0
        Dim LL As String = ""
        ' OpenMode.Output replaces any earlier StkReport.txt. The first page header is written
        ' straight after opening.
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHead()
        TotalWt = 0 : AccWt = 0 : Pcs = 0
        With Msf
            ' The loop starts at row 1, so only row 0 is treated as a header row.
            For I = 1 To .Rows.Count - 1
                ' LineCount counts only body lines, not header lines. Once it passes 56, a form
                ' feed (Chr(12)) ends the page and a fresh header starts the next one.
                If LineCount > 56 Then
                    PrintLine(1, Chr(12)) : CompanyHead() : LineCount = 0
                End If
                ' Both branches print the same rule, so any row whose Sno is 1 gets a rule above
                ' it.
                If Val(.Item(I, "Rno")) = 1 And Val(.Item(I, "Sno")) = 1 Then
                    StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StockLine) : LineCount += 1
                ElseIf Val(.Item(I, "Sno")) = 1 Then
                    StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StockLine) : LineCount += 1
                End If
                ' Appending "" turns an empty or null cell into a string before LSet and Val.
                FullStrArr(0) = LSet(.Item(I, 2) & "", 26)
                ' A zero or non-numeric cell prints blank. The formats repeat 0.0, 0.000, 0.00
                ' across each group of three columns, so 12.5 in column 4 prints as "12.500"
                ' right-aligned in 10 characters.
                FullStrArr(1) = RSet(IIf(Val(.Item(I, 3) & "") = 0, "", Format(Val(.Item(I, 3) & ""), "0.0")), 7)
                FullStrArr(2) = RSet(IIf(Val(.Item(I, 4) & "") = 0, "", Format(Val(.Item(I, 4) & ""), "0.000")), 10)
                FullStrArr(3) = RSet(IIf(Val(.Item(I, 5) & "") = 0, "", Format(Val(.Item(I, 5) & ""), "0.00")), 10)
                FullStrArr(4) = RSet(IIf(Val(.Item(I, 6) & "") = 0, "", Format(Val(.Item(I, 6) & ""), "0.0")), 7)
                FullStrArr(5) = RSet(IIf(Val(.Item(I, 7) & "") = 0, "", Format(Val(.Item(I, 7) & ""), "0.000")), 10)
                FullStrArr(6) = RSet(IIf(Val(.Item(I, 8) & "") = 0, "", Format(Val(.Item(I, 8) & ""), "0.00")), 10)
                FullStrArr(7) = RSet(IIf(Val(.Item(I, 9) & "") = 0, "", Format(Val(.Item(I, 9) & ""), "0.0")), 7)
                FullStrArr(8) = RSet(IIf(Val(.Item(I, 10) & "") = 0, "", Format(Val(.Item(I, 10) & ""), "0.000")), 10)
                FullStrArr(9) = RSet(IIf(Val(.Item(I, 11) & "") = 0, "", Format(Val(.Item(I, 11) & ""), "0.00")), 10)
                FullStrArr(10) = RSet(IIf(Val(.Item(I, 12) & "") = 0, "", Format(Val(.Item(I, 12) & ""), "0.0")), 7)
                FullStrArr(11) = RSet(IIf(Val(.Item(I, 13) & "") = 0, "", Format(Val(.Item(I, 13) & ""), "0.000")), 10)
                FullStrArr(12) = RSet(IIf(Val(.Item(I, 14) & "") = 0, "", Format(Val(.Item(I, 14) & ""), "0.00")), 11)
                PrintLine(1, FullStrArr(0) & Space(1) & FullStrArr(1) & FullStrArr(2) & FullStrArr(3) & FullStrArr(4) & FullStrArr(5) & FullStrArr(6) & FullStrArr(7) & FullStrArr(8) & FullStrArr(9) & FullStrArr(10) & FullStrArr(11) & FullStrArr(12)) : LineCount += 1
                ' A rule follows a row whose Rno and Sno are both 0 (blank cells count as 0), both
                ' 1, or whose Sno is 2. A row with Sno and Rno both 1 therefore gets a rule above
                ' and below.
                If Val(.Item(I, "Rno")) = 0 And Val(.Item(I, "Sno")) = 0 Then
                    StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StockLine) : LineCount += 1
                ElseIf Val(.Item(I, "Sno")) = 1 And Val(.Item(I, "Rno")) = 1 Then
                    StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StockLine) : LineCount += 1
                ElseIf Val(.Item(I, "Sno")) = 2 Then
                    StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, StockLine) : LineCount += 1
                End If
            Next
        End With
        StockLine = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, StockLine)
        ' The closing form feed ejects the last page before the file is closed.
        PrintLine(1, Chr(12))
        FileClose(1)
        ' The batch file is written only when it does not already exist. An existing one is reused
        ' as it is.
        If Dir(SKCurDir & "\StkReport.Bat") = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell does not wait for the batch file to finish, so "Print Over" can appear before the
        ' printer is done.
        Shell("""" & SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus)
        MsgBox("Print Over")
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press handled stops characters typed into the grid from being used.
        ' KeyDown still runs, so the P, F4 and Escape keys keep working.
        e.Handled = True
    End Sub
End Class
