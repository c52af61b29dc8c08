' Handles the stock statement form's keys, printing and Excel export, plus a timer that closes the
' program once MainForm's from-date passes its to-date. Ctrl+P on the grid calls Prints, which
' either writes a 40-column text report to EstPrint.txt and sends it to the printer through a
' batch file, or sends the whole grid through C1FlexGrid's preview and print dialogs. F4 saves the
' grid as an .xls file and opens it in Excel, and Escape resets the lot selection and returns
' focus to the from-date picker. CompanyHead and Prints write through VB file number 1, so file 1
' must be open for output before they write to it.
Partial Public Class FrmStockStatement
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared by the Escape key handler; nothing else in this file reads or sets it.
    ''' </summary>
    Private DataFind As Boolean
    ''' <summary>
    ''' Set to 1 by the Escape key handler when lot entry starts again.
    ''' </summary>
    Private EntMode As Integer

    ''' <summary>
    ''' Late-bound on Str, so any control with a backcolor property works; Pattern 1 gives aqua
    ''' (highlighted) and any other value gives white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' Compares the date pickers on MainForm, not this form's own pickers; once the from-date
        ' is later than the to-date the timer stops so the message shows only once, then End stops
        ' the whole program.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub

    ''' <summary>
    ''' Writes printer escape sequences and a heading block to file number 1, which must already be
    ''' open; nothing here opens or closes it.
    ''' </summary>
    Private Sub CompanyHead()
        Dim NewDate As String = ""
        Dim CurTime As String = ""
        Dim PrintStr(20) As String
        Dim CCal As Double = 0
        Dim CAlt As Double = 0
        Dim FmtValue As Double
        Dim CountLine As Integer
        Dim LCNT As Integer
        Dim StkFile As String
        FmtValue = 0
        CountLine = 0
        LCNT = 0
        StkFile = ""
        PrintLine(1, Chr(27) & "CG")
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "jZ")
        NewDate = "STOCK REPORT"
        PrintLine(1, Chr(27) & Chr(14) & Trim(NewDate))
        NewDate = "Date: " & Now.ToString
        PrintLine(1, Chr(27) & Chr(18) & NewDate)
        PrintLine(1, Chr(27) & Chr(15))

        ' Header labels come from fixed row 0, columns 2 to 12: the first is left-aligned in 26
        ' characters and the rest right-aligned in widths of 7, 10, 10 repeating, so they line up
        ' under the dashed rules.
        With Msf
            PrintStr(0) = LSet(.Item(0, 2), 26)
            PrintStr(1) = RSet(.Item(0, 3), 7)
            PrintStr(2) = RSet(.Item(0, 4), 10)
            PrintStr(3) = RSet(.Item(0, 5), 10)
            PrintStr(4) = RSet(.Item(0, 6), 7)
            PrintStr(5) = RSet(.Item(0, 7), 10)
            PrintStr(6) = RSet(.Item(0, 8), 10)
            PrintStr(7) = RSet(.Item(0, 9), 7)
            PrintStr(8) = RSet(.Item(0, 10), 10)
            PrintStr(9) = RSet(.Item(0, 11), 10)
            PrintStr(10) = RSet(.Item(0, 12), 7)
        End With
        NewDate = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, NewDate)
        PrintLine(1, (PrintStr(0) & Space(1) & PrintStr(1) & PrintStr(2) & PrintStr(3) & PrintStr(4) & PrintStr(5) & PrintStr(6) & PrintStr(7) & PrintStr(8) & PrintStr(9) & PrintStr(10) & PrintStr(11) & PrintStr(12)))
        NewDate = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, NewDate)
    End Sub

    Private Sub Prints()
        Dim ChkClose As Boolean
        Dim WRow As Integer
        Dim PrintData(20) As String
        Dim PrintStr As String = ""
        Dim TempStr As String = ""
        Dim BranchName As String = ""
        Dim Narration As String = ""
        Dim BCNT, CheckBr As Integer
        Dim WaitOuter, WaitInner As Integer
        Dim MenpView As Boolean
        ' Two output paths: with ChkClosing ticked and a Yes answer the report goes to the
        ' 40-column text printer and the method returns early, otherwise it falls through to the
        ' grid print dialogs.
        ChkClose = ChkClosing.Checked
        If ChkClose = True Then
            MenpView = MsgBox("40 Colum Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Ramesh") = MsgBoxResult.Yes
            If MenpView = True Then
                WRow = 0 : BCNT = 0 : TempStr = ""
                ' File number 1 is the one CompanyHead also writes to; the report text is written
                ' fresh on each run.
                FileOpen(1, SKCurDir + "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "")
                PrintLine(1, "")
                PrintLine(1, "")
                Narration = "STOCK STATEMENT"
                ' Centres the title by hand: 17 minus half the title length, so 15 characters give
                ' 9.5, which is formatted to a whole count of leading spaces.
                PrintLine(1, Space(Format(17 - Len(Trim(Narration)) / 2, "0")) & Chr(27) & "!" & " " & Trim(Narration) & Chr(27) & "!" & Chr(2))
                PrintLine(1, "----------------------------------------------")
                With CboBranch
                    For CheckBr = 0 To .Items.Count - 1
                        MenpView = .Items.Item(CheckBr).Checked
                        If MenpView = True Then
                            ChkClose = Trim(TempStr) <> ""
                            If ChkClose = True Then TempStr = TempStr & ","
                            ' Entries whose first 10 characters trim to ALL are skipped. Every
                            ' other checked entry must contain a backtick, because its name is the
                            ' text before the first backtick; for example MAIN`01 gives MAIN.
                            MenpView = Trim(Mid(Trim(.Items.Item(CheckBr).Text), 1, 10)) = "ALL"
                            If MenpView = False Then
                                TempStr = TempStr & Trim(Mid(.Items.Item(CheckBr).Text, 1, InStr(Trim(.Items.Item(CheckBr).Text), "`") - 1))
                                PrintLine(1, Trim(Mid(.Items.Item(CheckBr).Text, 1, InStr(Trim(.Items.Item(CheckBr).Text), "`") - 1)))
                            End If
                        End If
                    Next
                End With
                ' With no named branch checked, or only the ALL entry, the heading says ALL
                ' BRANCH.
                MenpView = Trim(TempStr) <> ""
                If MenpView = True Then
                    BranchName = Trim(TempStr)
                    PrintLine(1, "----------------------------------------------")
                Else
                    BranchName = "ALL BRANCH"
                    PrintLine(1, "ALL BRANCH")
                    PrintLine(1, "----------------------------------------------")
                End If
                PrintLine(1, "DATE : " & Format(DtpToDate.Value, "dd/MMM/yyyy"))
                PrintLine(1, "TIME : " & Now.ToString("dd/MMM/yyyy  hh:mm:ss tt"))
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "Description         Qty   " & RSet(Trim(CboWeight.Text), 12) & " DiaWtCt")
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                With Msf
                    ' Each data row becomes 46 characters: the description in column 0 padded to
                    ' 18, then three columns counted from the right end of the grid (fifth, fourth
                    ' and second from last), right-aligned in 8, 12 and 8.
                    For WRow = .Rows.Fixed To .Rows.Count - 1
                        PrintData(0) = LSet(.Item(WRow, 0), 18)
                        PrintData(1) = RSet(.Item(WRow, .Cols.Count - 5), 8)
                        PrintData(2) = RSet(.Item(WRow, .Cols.Count - 4), 12)
                        PrintData(3) = RSet(.Item(WRow, .Cols.Count - 2), 8)
                        ' A fully blank grid row prints as a separator rule instead of empty
                        ' spacing.
                        If Trim(PrintData(0)) = "" And Trim(PrintData(1)) = "" And Trim(PrintData(2)) = "" And Trim(PrintData(3)) = "" Then
                            PrintLine(1, "----------------------------------------------")
                        Else
                            ' Rows whose first six characters trim to TOTAL get a rule above them;
                            ' rows starting with TOTAL[ match both tests, so they get a rule above
                            ' and below.
                            MenpView = Trim(Mid(UCase(Trim(PrintData(0))), 1, 6)) = "TOTAL"
                            If MenpView = True Then
                                PrintLine(1, "----------------------------------------------")
                            End If
                            PrintLine(1, PrintData(0) & PrintData(1) & PrintData(2) & PrintData(3))
                            MenpView = Trim(Mid(UCase(Trim(PrintData(0))), 1, 6)) = "TOTAL["
                            If MenpView = True Then
                                PrintLine(1, "----------------------------------------------")
                            End If
                        End If
                    Next
                End With
                PrintLine(1, "----------------------------------------------")
                PrintLine(1, "")
                PrintLine(1, "")
                ' The repeated escape lines add blank lines after the report before the final
                ' command is written and the file is closed.
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "!" & "  " & Chr(27) & "!" & Chr(2))
                PrintLine(1, Chr(27) & "i")
                FileClose(1)
                ' The batch file is created only if it is missing, so an existing
                ' EstimatePrint.Bat is run as it is.
                MenpView = Dir(SKCurDir + "\EstimatePrint.Bat", FileAttribute.Normal) = ""
                If MenpView = True Then
                    FileOpen(1, SKCurDir + "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\EstPrint.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Val of the typed copy count sets the number of batch runs; a blank or
                ' non-numeric entry gives 0, so nothing is printed.
                CheckBr = Val(InputBox("Enter The Copys", "J.Ramesh", 1))
                For BCNT = 1 To CheckBr
                    ' From the second copy on, an empty nested loop delays the next run, giving
                    ' the previous batch time to send its copy.
                    If BCNT > 1 Then
                        For WaitOuter = 1 To 10000
                            For WaitInner = 1 To 150000
                            Next
                        Next
                    End If
                    Shell("""" + SKCurDir + "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus)
                Next
                Exit Sub
            End If
        End If
        With CboBranch
            For CheckBr = 0 To .Items.Count - 1
                MenpView = .Items.Item(CheckBr).Checked
                If MenpView = True Then
                    ChkClose = Trim(TempStr) <> ""
                    If ChkClose = True Then TempStr = TempStr & ","
                    MenpView = Trim(Mid(Trim(.Items.Item(CheckBr).Text), 1, 10)) = "ALL"
                    If MenpView = False Then
                        TempStr = TempStr & Trim(Mid(.Items.Item(CheckBr).Text, 1, InStr(Trim(.Items.Item(CheckBr).Text), "`") - 1))
                    End If
                End If
            Next
        End With
        MenpView = Trim(TempStr) <> ""
        If MenpView = True Then
            BranchName = Trim(TempStr)
        Else
            BranchName = "ALL BRANCH"
        End If
        ' Page heading for the grid print, for example STOCK STATEMENT [ALL BRANCH] AS ON
        ' 05/Mar/2024.
        PrintStr = "STOCK STATEMENT" & " " & "[" & BranchName & "]" & " " & "AS ON" & " " & Format(DtpToDate.Value, "dd/MMM/yyyy")

        Dim LnFooter As String = ""
        Dim PrintDoc As System.Drawing.Printing.PrintDocument
        PrintDoc = Msf.PrintParameters.PrintDocument

        Dim PgSet As System.Drawing.Printing.PageSettings = PrintDoc.DefaultPageSettings
        ' Only these company codes get a signature line in the footer and a 300 bottom margin
        ' (PageSettings margins are in hundredths of an inch) to leave room for it; all others get
        ' 100 on every side.
        MenpView = UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
            Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83"
        If MenpView = True Then
            LnFooter = "       Prepared                     Checked                  Recommand                  Authorised"
            PgSet.Margins.Left = 100
            PgSet.Margins.Top = 100
            PgSet.Margins.Bottom = 300
            PgSet.Margins.Right = 100
        Else
            PgSet.Margins.Left = 100
            PgSet.Margins.Top = 100
            PgSet.Margins.Bottom = 100
            PgSet.Margins.Right = 100
        End If
        PgSet = Nothing
        ' Footer is the signature text, if any, then two tabs and the page counter, whose
        ' placeholders the grid fills with the page number and page count.
        Msf.PrintGrid("STOCKSTATEMENT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, (PrintStr), (LnFooter & vbTab & vbTab & "Page {0} of {1}"))
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Requires Control alone; Ctrl+Shift+P does not match because Modifiers must equal Control
        ' exactly.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Prints()

        ElseIf e.KeyCode = Keys.F4 Then
            Dim xlApp As Object
            Dim dlgSave As New SaveFileDialog
            Dim fileName As String = ""

            dlgSave.Filter = "(*.xls)|*.xls"
            If dlgSave.ShowDialog() = DialogResult.OK Then
                fileName = dlgSave.FileName
            End If
            dlgSave.Dispose()
            ' A cancelled dialog leaves fileName empty, so cancelling also shows the invalid-file
            ' message.
            If Trim(fileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' The file is written before Excel is looked for, so the .xls stays on disk even when
            ' Excel cannot be started.
            Msf.SaveExcel(fileName, "STOCKSTATEMENT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            'Get Excel Object
            xlApp = StartExcel()

            'If Excel Object is Nothing, Prompt user for Excel not installed
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Late-bound calls on the Excel application object open the saved workbook and show
            ' the window to the user.
            xlApp.Workbooks.Open(fileName)
            xlApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape restarts lot entry: lot choices are cleared and focus goes back to the
            ' from-date.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            DtpFrDate.Focus()
        End If

    End Sub
End Class
