' Drives keyboard flow, printing and Excel export for a section-wise stock summary shown in the
' grid Msf. Enter moves focus through section, branch, to-date and the view button. Focused inputs
' are tinted by BackColorSk, and LblHelp shows the keys that apply. From the grid, Ctrl+P either
' prints through the grid's own print dialogs or, through P80col and CompanyHead, writes a
' fixed-width text file and sends it to the printer with a batch file; F4 saves the grid as an
' .xls file and opens it in Excel. A timer ends the program once the main form's from-date is
' later than its to-date.
Partial Public Class FrmSectionWiseStockSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DataFind and EntMode are reset (False and 1) when Escape is pressed in the grid.
    ''' </summary>
    Dim DataFind As Boolean
    Dim EntMode As Integer

    ''' <summary>
    ''' Str is late bound, so any control with a BackColor property works; Pattern 1 tints it aqua
    ''' and any other value restores white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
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
        ' Enter moves focus along the entry chain: section, branch, to-date, then the view button.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CmdExit_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' End stops the whole application at once, so no further form events run after the message
        ' is closed.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' The print shortcut acts only with Ctrl held, as Msf_KeyDown checks.
        LblHelp.Text = "[P] PRINT [F4] EXCEL POSTING "
    End Sub

    ''' <summary>
    ''' Writes the report heading and column-title block to file number 1, so that file must already
    ''' be open, as P80col arranges before each call. The Chr(27) lines are printer control
    ''' sequences passed through unchanged. Titles come from grid row 0, columns 2 to 14: the first
    ''' is left-aligned in 26 characters plus a space, then right-aligned groups of 7, 10 and 10,
    ''' the last widened to 11, matching the body lines P80col prints.
    ''' </summary>
    Private Sub CompanyHead()
        Dim prtline As String, prtline1 As String
        Dim PrINTER_Line(20) As String
        Dim Tqty As Double, tGrsWt As Double, tNetWt As Double
        Dim ctr As Integer, RowsCount As Integer
        prtline = "" : prtline1 = "" : PrINTER_Line(0) = "" : Tqty = 0 : tGrsWt = 0 : tNetWt = 0 : ctr = 0 : RowsCount = 0 : prtline1 = ""

        PrintLine(1, Chr(27) & "CG")
        PrintLine(1, Chr(27) & Chr(18))

        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))

        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "jZ")


        prtline = "STOCK REPORT"
        PrintLine(1, Chr(27) & Chr(14) & Trim(prtline))

        prtline = "Date: " & Now.ToString
        PrintLine(1, Chr(27) & Chr(18) & prtline)

        PrintLine(1, Chr(27) & Chr(15))

        With Msf
            PrINTER_Line(0) = LSet(.Item(0, 2), 26)
            PrINTER_Line(1) = RSet(.Item(0, 3), 7)
            PrINTER_Line(2) = RSet(.Item(0, 4), 10)
            PrINTER_Line(3) = RSet(.Item(0, 5), 10)
            PrINTER_Line(4) = RSet(.Item(0, 6), 7)
            PrINTER_Line(5) = RSet(.Item(0, 7), 10)
            PrINTER_Line(6) = RSet(.Item(0, 8), 10)
            PrINTER_Line(7) = RSet(.Item(0, 9), 7)
            PrINTER_Line(8) = RSet(.Item(0, 10), 10)
            PrINTER_Line(9) = RSet(.Item(0, 11), 10)
            PrINTER_Line(10) = RSet(.Item(0, 12), 7)
            PrINTER_Line(11) = RSet(.Item(0, 13), 10)
            PrINTER_Line(12) = RSet(.Item(0, 14), 11)
        End With

        prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, prtline)
        PrintLine(1, PrINTER_Line(0) & Space(1) & PrINTER_Line(1) & PrINTER_Line(2) & PrINTER_Line(3) & PrINTER_Line(4) & PrINTER_Line(5) & PrINTER_Line(6) & PrINTER_Line(7) & PrINTER_Line(8) & PrINTER_Line(9) & PrINTER_Line(10) & PrINTER_Line(11) & PrINTER_Line(12))
        prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, prtline)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does nothing here.
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            ' Yes uses the grid's own printing; No falls back to the text-file report built by
            ' P80col.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Johnson") = MsgBoxResult.Yes Then
                Dim tit As String = "", varCo As String = ""
                If Trim(CboBranch.Text) <> "" Then
                    ' Only the text before the first backtick in the branch entry goes into the
                    ' title; text without a backtick goes in whole.
                    varCo = Trim(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text) & "`", "`") - 1))
                Else
                    varCo = "ALL BRANCH"
                End If
                ' The title joins the branch part and the to-date in dd/MMM/yyyy form; an empty
                ' branch box gives ALL BRANCH.
                tit = "SECTION WISE STOCK SUMMARY" & " [" & varCo & "] AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' Flags fit the grid to page width and show page setup, preview and print dialogs;
                ' in the footer, {0} and {1} are filled with the page number and page count.
                Me.Msf.PrintGrid("SECTIONWISESTOCKSUMMARY", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, tit, vbTab & vbTab & "Page {0} of {1}")
            Else
                P80col()
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim FilPath As New SaveFileDialog
            Dim fil As String = ""
            FilPath.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves fil empty, which the check below reports as an invalid
            ' file.
            If FilPath.ShowDialog = Windows.Forms.DialogResult.OK Then
                fil = FilPath.FileName
            End If
            FilPath.Dispose()
            If Trim(fil) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header row and fixed columns too, so the sheet matches
            ' the screen layout.
            Msf.SaveExcel(fil, "SECTIONWISESTOCKSUMMARY", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            ' A Nothing result is treated as Excel being unavailable; xlApp is late bound, so
            ' Workbooks and Visible are resolved at run time.
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(fil)
            xlApp.Visible = True
        ElseIf e.KeyCode = 27 Then
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            DtpFrDate.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds the text report from the grid and sends it to the printer. It overwrites
    ''' StkReport.txt in conset.SKCurDir, writes headings through CompanyHead, then one fixed-width
    ''' line per grid row with separator rules chosen by the row's Rno and Sno values, and finally
    ''' runs a batch file that copies the text to the Prn device.
    ''' </summary>
    Private Sub P80col()
        Dim prtline As String, prtline1 As String
        Dim PrINTER_Line(20) As String
        Dim Tqty As Double, tGrsWt As Double, tNetWt As Double
        Dim ctr As Integer, RowsCount As Integer
        prtline = "" : prtline1 = "" : PrINTER_Line(0) = "" : Tqty = 0 : tGrsWt = 0 : tNetWt = 0 : ctr = 0 : RowsCount = 0 : prtline1 = ""

        FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))

        CompanyHead()

        Tqty = 0 : tGrsWt = 0 : tNetWt = 0

        Dim R As Integer
        With Msf
            For R = 1 To .Rows.Count - 1
                ' ctr counts body lines only, not headings; once it passes 56 a form feed starts a
                ' new page with fresh headings. The check runs once per grid row, so a page can
                ' run a line or two past that when separators follow.
                If ctr > 56 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    ctr = 0
                End If

                ' Both branches print the same rule, so in effect every row with Sno 1 gets a rule
                ' above it.
                If Val(.Item(R, "Rno")) = 1 And Val(.Item(R, "Sno")) = 1 Then
                    prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, prtline)
                    ctr = ctr + 1
                ElseIf Val(.Item(R, "Sno")) = 1 Then
                    prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, prtline)
                    ctr = ctr + 1
                End If

                ' Appending an empty string turns a Nothing cell into text, so Val reads it as 0.
                PrINTER_Line(0) = LSet((.Item(R, 2) & ""), 26)
                ' Zero values print as blanks. Each group of three columns uses 0.0, 0.000 and
                ' 0.00 formats; for example 12.5 in column 4 becomes 12.500, padded on the left to
                ' 10 characters. RSet cuts longer text to the width, so columns never shift.
                PrINTER_Line(1) = RSet(IIf(Val(.Item(R, 3) & "") = 0, "", Format(Val(.Item(R, 3) & ""), "0.0")), 7)
                PrINTER_Line(2) = RSet(IIf(Val(.Item(R, 4) & "") = 0, "", Format(Val(.Item(R, 4) & ""), "0.000")), 10)
                PrINTER_Line(3) = RSet(IIf(Val(.Item(R, 5) & "") = 0, "", Format(Val(.Item(R, 5) & ""), "0.00")), 10)
                PrINTER_Line(4) = RSet(IIf(Val(.Item(R, 6) & "") = 0, "", Format(Val(.Item(R, 6) & ""), "0.0")), 7)
                PrINTER_Line(5) = RSet(IIf(Val(.Item(R, 7) & "") = 0, "", Format(Val(.Item(R, 7) & ""), "0.000")), 10)
                PrINTER_Line(6) = RSet(IIf(Val(.Item(R, 8) & "") = 0, "", Format(Val(.Item(R, 8) & ""), "0.00")), 10)
                PrINTER_Line(7) = RSet(IIf(Val(.Item(R, 9) & "") = 0, "", Format(Val(.Item(R, 9) & ""), "0.0")), 7)
                PrINTER_Line(8) = RSet(IIf(Val(.Item(R, 10) & "") = 0, "", Format(Val(.Item(R, 10) & ""), "0.000")), 10)
                PrINTER_Line(9) = RSet(IIf(Val(.Item(R, 11) & "") = 0, "", Format(Val(.Item(R, 11) & ""), "0.00")), 10)
                PrINTER_Line(10) = RSet(IIf(Val(.Item(R, 12) & "") = 0, "", Format(Val(.Item(R, 12) & ""), "0.0")), 7)
                PrINTER_Line(11) = RSet(IIf(Val(.Item(R, 13) & "") = 0, "", Format(Val(.Item(R, 13) & ""), "0.000")), 10)
                PrINTER_Line(12) = RSet(IIf(Val(.Item(R, 14) & "") = 0, "", Format(Val(.Item(R, 14) & ""), "0.00")), 11)

                PrintLine(1, PrINTER_Line(0) & Space(1) & PrINTER_Line(1) & PrINTER_Line(2) & PrINTER_Line(3) & PrINTER_Line(4) & PrINTER_Line(5) & PrINTER_Line(6) & PrINTER_Line(7) & PrINTER_Line(8) & PrINTER_Line(9) & PrINTER_Line(10) & PrINTER_Line(11) & PrINTER_Line(12))
                ctr = ctr + 1

                ' A rule follows rows with Rno and Sno both 0, rows with both 1, and any row with
                ' Sno 2.
                If Val(.Item(R, "Rno")) = 0 And Val(.Item(R, "Sno")) = 0 Then
                    prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, prtline)
                    ctr = ctr + 1
                ElseIf Val(.Item(R, "Sno")) = 1 And Val(.Item(R, "Rno")) = 1 Then
                    prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, prtline)
                    ctr = ctr + 1
                ElseIf Val(.Item(R, "Sno")) = 2 Then
                    prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, prtline)
                    ctr = ctr + 1
                End If

            Next

        End With

        ' A closing rule and a form feed finish the last page before the file is closed.
        prtline = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, prtline)

        PrintLine(1, Chr(12))

        FileClose(1)

        ' The batch file is written only when missing, so an existing StkReport.Bat is run as it
        ' stands.
        If Dir((conset.SKCurDir & "\StkReport.Bat"), vbNormal) = "" Then
            FileOpen(1, conset.SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' The batch types the report file to Prn, then exits.
            PrintLine(1, "type """ + conset.SKCurDir + "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' Shell starts the batch minimized and returns without waiting, so Print Over can appear
        ' before printing has finished.
        Shell(("""" & conset.SKCurDir & "\StkReport.Bat"""), 2)

        MsgBox("Print Over")
    End Sub


    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every key press handled keeps typed characters from reaching the grid, so only
        ' the KeyDown shortcuts act on it.
        e.Handled = True
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboSectionName.KeyDown
        ' Wired to CboSectionName despite its name; Enter moves on to the branch box.
        If e.KeyCode = Keys.Enter Then CboBranch.Focus()
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click

    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
End Class
