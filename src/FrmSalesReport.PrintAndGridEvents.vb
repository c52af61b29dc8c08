' Prints the sales grid Msf to a dot-matrix printer or through the grid's own print dialog,
' exports it to an Excel file, and links the date and combo boxes with Enter-key focus moves.
' Dot80Print writes the rows as fixed-width text to file number 1 and calls CompanyHead, which
' writes to that same open file, at the top of each page. It then passes the text file to the
' printer through a batch file. Msf_KeyDown chooses among these outputs, and the Enter and Leave
' handlers keep LblHelp showing the grid's keys only while the grid has focus.
Imports C1.Win.C1FlexGrid

Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form

    Private Sub CboSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboSubProName.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboTagType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboTagType.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter moves from the start date to the end date, and Enter there enables and focuses
        ' CmdView.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown

        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    Private Sub SKTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles SKTimer.Tick
        ' Compares the two date pickers on MainForm, not the ones on this form. Disabling the
        ' timer first stops further ticks from raising the message again before End ends the
        ' program.
        If My.Forms.MainForm.DtpFrDate.Value > My.Forms.MainForm.DtpToDate.Value Then
            SKTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub

    Private Sub cboMetal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list from the Metal table and assigns the returned combo back
            ' to cboMetal.
            cboMetal = FillComboBox(cboMetal, "select MetalName Name,Metalcode Code from Metal", MainCon, "ALL")
        End If
    End Sub
    Private Sub CboTagType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboTagType.SelectedIndexChanged

    End Sub
    Private Sub CboSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboSize.SelectedIndexChanged

    End Sub
    Private Sub Msf_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Enter
        ' Cleared again in Msf_Leave, so the hint only shows while the grid has focus.
        LblHelp.Text = "[P] PRINT  [F4] EXCEL POSTING"
    End Sub
    ''' <summary>
    ''' Writes the page header into file number 1, so that file must already be open. Only
    ''' Dot80Print calls it, after its FileOpen and at each page break.
    ''' </summary>
    Private Sub CompanyHead()
        Dim S1, S2 As String
        Dim Field(20) As String
        Dim Lp As Integer = 0
        Dim I As Integer = 0

        S1 = ""
        S2 = ""
        Dim TDs As Double = 0.0
        Dim TotVal As Double = 0.0
        Dim TotLess As Double = 0.0
        Dim TDt As String = ""

        ' Printer control sequences sent ahead of every header, including repeat headers after a
        ' form feed.
        PrintLine(1, Chr(27) & "CG")
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "j" & Chr(180))
        PrintLine(1, Chr(27) & "jZ")
        PrintLine(1, Chr(27) & "jZ")

        ' Uses the same title text that Msf_KeyDown builds for the laser print header.
        S1 = "SALES REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        PrintLine(1, Chr(27) & Chr(18) & Trim(S1))
        S1 = "Date: " & Now.ToString
        PrintLine(1, Chr(27) & Chr(18) & S1)
        PrintLine(1, Chr(27) & Chr(15))
        With Msf
            ' Takes the captions from grid row 0 and pads them to the widths Dot80Print uses for
            ' data cells, so headings line up with values. The ten widths total 135 characters.
            Field(0) = LSet(.Item(0, 3), 6)
            Field(1) = LSet(.Item(0, 4), 26)
            Field(2) = RSet(.Item(0, 6), 11)
            Field(3) = RSet(.Item(0, 7), 14)
            Field(4) = RSet(.Item(0, 8), 14)
            Field(5) = RSet(.Item(0, 9), 14)
            Field(6) = RSet(.Item(0, 10), 10)
            Field(7) = RSet(.Item(0, 11), 14)
            Field(8) = RSet(.Item(0, 12), 12)
            Field(9) = RSet(.Item(0, 13), 14)

        End With

        'Print head
        S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, S1)
        PrintLine(1, Field(0) & Field(1) & Field(2) & Field(3) & Field(4) & Field(5) & Field(6) & Field(7) & Field(8) & Field(9))
        S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, S1)
    End Sub
    Private Sub Dot80Print()
        Dim S1, S2 As String
        Dim Field(20) As String
        Dim Lp As Integer = 0
        Dim I As Integer = 0

        S1 = ""
        S2 = ""
        Dim TDs As Double = 0.0
        Dim TotVal As Double = 0.0
        Dim TotLess As Double = 0.0
        Dim TDt As String = ""


        ' Opening in Output mode replaces any earlier report file.
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHead()
        TotVal = 0.0 : TotLess = 0.0 : TDs = 0.0
        With Msf
            For Lp = 1 To .Rows.Count - 1
                If I > 56 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    I = 0
                End If

                Field(0) = LSet(.Item(Lp, 3) & "", 6)
                Field(1) = LSet(.Item(Lp, 4) & "", 26)
                ' A cell that is zero, empty or non-numeric prints as blanks. For example, 12.5 in
                ' column 6 becomes "12.5" right-aligned in 11 characters, while 0 prints 11
                ' spaces.
                Field(2) = RSet(IIf(Val(.Item(Lp, 6) & "") = 0, "", Format(Val(.Item(Lp, 6) & ""), "0.0")), 11)
                Field(3) = RSet(IIf(Val(.Item(Lp, 7) & "") = 0, "", Format(Val(.Item(Lp, 7) & ""), "0.000")), 14)
                Field(4) = RSet(IIf(Val(.Item(Lp, 8) & "") = 0, "", Format(Val(.Item(Lp, 8) & ""), "0.000")), 14)
                Field(5) = RSet(IIf(Val(.Item(Lp, 9) & "") = 0, "", Format(Val(.Item(Lp, 9) & ""), "0.00")), 14)
                Field(6) = RSet(IIf(Val(.Item(Lp, 10) & "") = 0, "", Format(Val(.Item(Lp, 10) & ""), "0.00")), 10)
                Field(7) = RSet(IIf(Val(.Item(Lp, 11) & "") = 0, "", Format(Val(.Item(Lp, 11) & ""), "0.00")), 14)
                Field(8) = RSet(IIf(Val(.Item(Lp, 12) & "") = 0, "", Format(Val(.Item(Lp, 12) & ""), "0.00")), 12)
                Field(9) = RSet(IIf(Val(.Item(Lp, 13) & "") = 0, "", Format(Val(.Item(Lp, 13) & ""), "0.00")), 14)
                PrintLine(1, Field(0) & Field(1) & Field(2) & Field(3) & Field(4) & Field(5) & Field(6) & Field(7) & Field(8) & Field(9))
                I = I + 1
                ' Column 0 holds a row code that decides whether a separator follows the row.
                ' Codes 0, 2, 3, 4, 6, 9, 10, 11, 14, 15, 16, 19, 20, 21, 24, 25 and 9999 draw
                ' one. Codes 1 and 7 match the first empty branch and draw none, and any other
                ' value also draws none. Each separator adds one to I.
                If Val(.Item(Lp, 0)) = 0 Or Val(.Item(Lp, 0)) = 6 Or Val(.Item(Lp, 0)) = 11 Or Val(.Item(Lp, 0)) = 16 Or Val(.Item(Lp, 0)) = 21 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1
                ElseIf Val(.Item(Lp, 0)) = 1 Or Val(.Item(Lp, 0)) = 7 Then

                ElseIf Val(.Item(Lp, 0)) = 2 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1

                ElseIf Val(.Item(Lp, 0)) = 3 Or Val(.Item(Lp, 0)) = 9 Or Val(.Item(Lp, 0)) = 14 Or Val(.Item(Lp, 0)) = 19 Or Val(.Item(Lp, 0)) = 24 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1
                ElseIf Val(.Item(Lp, 0)) = 4 Or Val(.Item(Lp, 0)) = 10 Or Val(.Item(Lp, 0)) = 15 Or Val(.Item(Lp, 0)) = 20 Or Val(.Item(Lp, 0)) = 25 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1
                ElseIf Val(.Item(Lp, 0)) = 6 Then

                ElseIf Val(.Item(Lp, 0)) = 7 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1
                ElseIf Val(.Item(Lp, 0)) = 9999 Then
                    S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, S1)
                    I = I + 1

                End If
            Next Lp
        End With

        S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, S1)
        ' A final form feed ejects the last page.
        PrintLine(1, Chr(12))

        FileClose(1)

        ' The batch file is written only when it does not already exist, so an existing
        ' StkReport.Bat is reused as it stands.
        If Dir(SKCurDir & "\StkReport.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell starts the batch without waiting for it, so "Print Over" can appear before the
        ' printer has received the file.
        Shell("""" & SKCurDir & "\StkReport.Bat""")
        MsgBox("Print Over")
    End Sub
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' Ctrl+P asks whether to print through the grid's page layout (Yes) or as dot-matrix text
        ' (No).
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim StrHead As String = ""
            StrHead = "SALES REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            If MsgBox("Do You Want Lazer Print", vbYesNo + vbQuestion, "R.Anand") = vbYes Then
                Dim doc As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                With doc.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100        ' 100 unit = 1 inch
                    .Margins.Right = 10
                End With
                ' Opens page setup, preview and print dialogs, scales the grid to the page width,
                ' and puts the title in the header and page numbering in the footer.
                Msf.PrintGrid("SALESREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, StrHead, vbTab & vbTab & "Page {0} of {1}")
            Else
                Dot80Print()
            End If

        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports to .xls. If the dialog is cancelled, FileStr stays empty and the "InValid
            ' File" message is shown instead.
            Dim fd As New SaveFileDialog
            Dim FileStr As String = ""

            fd.Filter = "(*.xls)|*.xls"

            If fd.ShowDialog = DialogResult.OK Then
                FileStr = fd.FileName
            End If
            fd.Dispose()
            If Trim(FileStr) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' Including fixed cells keeps the grid's caption row in the workbook.
            Msf.SaveExcel(FileStr, "SALESREPORT", FileFlags.IncludeFixedCells)
            ' A Nothing result is taken to mean Excel is unavailable. The file has already been
            ' saved by this point.
            Dim xlApp As Object = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Late-bound call on the Object returned by StartExcel, which opens the saved file and
            ' shows the Excel window.
            xlApp.Workbooks.Open(FileStr)
            xlApp.Visible = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled so the grid does not act on it.
            e.Handled = True
        End If
    End Sub
    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click


    End Sub
    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        LblHelp.Text = ""
    End Sub
    Private Sub cboMetal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMetal.SelectedIndexChanged
    End Sub
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Swallowing every character keeps typed keys from editing or searching the grid. Ctrl+P
        ' and F4 still work because they arrive through KeyDown.
        e.Handled = True
    End Sub
End Class
