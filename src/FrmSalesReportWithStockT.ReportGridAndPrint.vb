' Turns the sales report grid into printed or exported output from the keyboard: Ctrl+P prints it
' and F4 saves it as an Excel file and opens that file in Excel. For Ctrl+P, the user chooses
' between two routes. One is the grid's own print dialogs, titled with the checked branches and
' the date range. The other is Dot80Print, which writes a fixed-width text file and sends it to
' the printer through a batch file. Character key presses on the grid are discarded, and the
' division checkbox calls a shared color helper when it gets focus.
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only two keys act here: Ctrl+P with Control as the sole modifier, and F4 with any modifiers.
    ''' All other keys fall through with no effect.
    ''' </summary>
    Private Sub MsfReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfReport.KeyDown
        If e.KeyCode = Windows.Forms.Keys.P And e.Modifiers = Windows.Forms.Keys.Control Then
            Dim RepName, RepField As String
            RepName = "" : RepField = ""
            ' CboBranch is a ListView with checkboxes. For each checked item, the text before the
            ' first backtick is collected, so an item "MAIN`Main Branch" adds "MAIN". Items whose
            ' text starts with "ALL" add no code.
            Dim Lst As ListView : Lst = CboBranch
            Dim I As Integer
            For I = 0 To Lst.Items.Count - 1
                If Lst.Items(I).Checked = True Then
                    If Trim(RepField) <> "" Then RepField = RepField & ","
                    If Trim(Mid(Trim(Lst.Items(I).Text), 1, 10)) <> "ALL" Then RepField = RepField & Trim(Mid(Lst.Items(I).Text, 1, InStr(Trim(Lst.Items(I).Text), "`") - 1))
                End If
            Next I
            Lst = Nothing
            RepField = RepField
            ' The title combines the branch codes and both dates in dd/MMM/yyyy form, giving
            ' "SALES REPORT[MAIN,WEST] FROM … TO …".
            RepName = "SALES REPORT" & "[" & Trim(RepField) & "]" & " FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            ' Yes takes the grid's print path with fixed portrait margins. No takes the plain-text
            ' route in Dot80Print.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Smith") = vbYes Then
                With MsfReport.PrintParameters.PrintDocument.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                ' The two tabs in the footer move the page text into the right-hand section, where
                ' {0} and {1} become the current page and the page count.
                MsfReport.PrintGrid("SALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, RepName, "" & vbTab & vbTab & "Page {0} of {1}")
            Else
                Call Dot80Print()
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.F4 Then
            ' If the user cancels the dialog, XlsInput stays empty, and the check below stops the
            ' export before any file is written.
            Dim XlsDest As New SaveFileDialog
            Dim XlsInput As String
            XlsInput = ""
            XlsDest.Filter = "(*.xls)|*.xls"
            If XlsDest.ShowDialog() = Windows.Forms.DialogResult.OK Then
                XlsInput = XlsDest.FileName
            End If
            XlsDest.Dispose()
            If Trim(XlsInput) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells keeps the header rows in the saved sheet. The file is written
            ' before Excel is looked for, so it remains on disk even when Excel cannot be started.
            MsfReport.SaveExcel(XlsInput, "SALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' xlApp is a late-bound Object, so Workbooks.Open and Visible are resolved at run
            ' time.
            xlApp.Workbooks.Open(XlsInput)
            xlApp.Visible = True
        End If
    End Sub

    Private Sub MsfReport_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MsfReport.KeyPress
        ' Marks every character key as handled so the grid does nothing with typed characters.
        ' Ctrl+P and F4 still reach KeyDown, because that is a separate event.
        e.Handled = True
    End Sub

    Private Sub ChkDivision_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDivision.Enter
        Call BackColorSk(sender, 1)
    End Sub

    ''' <summary>
    ''' Writes rows 1 onward of the grid to StkReport.txt in SKCurDir, using file number 1. It then
    ''' copies the file to the printer through StkReport.Bat.
    ''' </summary>
    Private Sub Dot80Print()
        Dim S1, S2, ColVar As String, Ctr, PrnCtr As Integer
        Dim E2(20) As String
        S1 = "" : S2 = ""
        Ctr = 0 : PrnCtr = 0
        FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
        CompanyHead()
        Dim TotWt As Double = 0 : Dim TotPcs As Double = 0 : Dim TotBal As Double = 0
        For Ctr = 1 To MsfReport.Rows.Count - 1
            ' PrnCtr counts data rows and separator lines alike. Once it passes 56, a form feed
            ' (Chr(12)) ejects the page, the heading is printed again, and the count restarts.
            If PrnCtr > 56 Then
                PrintLine(1, Chr(12))
                CompanyHead()
                PrnCtr = 0
            End If
            ' LSet and RSet pad or cut each cell to a fixed width, so the columns line up:
            ' 6+26+11+14+14+14+10+14+12+14 = 135 characters per row.
            E2(0) = LSet(MsfReport.Item(Ctr, 3) & "", 6)
            E2(1) = LSet(MsfReport.Item(Ctr, 4) & "", 26)
            ' A zero or non-numeric cell prints as blanks. A cell holding 12.5 in column 7 prints
            ' as "12.500", right-aligned in 14 characters.
            E2(2) = RSet(IIf(Val(MsfReport.Item(Ctr, 6) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 6) & ""), "0.0")), 11)
            E2(3) = RSet(IIf(Val(MsfReport.Item(Ctr, 7) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 7) & ""), "0.000")), 14)
            E2(4) = RSet(IIf(Val(MsfReport.Item(Ctr, 8) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 8) & ""), "0.000")), 14)
            E2(5) = RSet(IIf(Val(MsfReport.Item(Ctr, 9) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 9) & ""), "0.00")), 14)
            E2(6) = RSet(IIf(Val(MsfReport.Item(Ctr, 10) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 10) & ""), "0.00")), 10)
            E2(7) = RSet(IIf(Val(MsfReport.Item(Ctr, 11) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 11) & ""), "0.00")), 14)
            E2(8) = RSet(IIf(Val(MsfReport.Item(Ctr, 12) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 12) & ""), "0.00")), 12)
            E2(9) = RSet(IIf(Val(MsfReport.Item(Ctr, 13) & "") = 0, "", Format(Val(MsfReport.Item(Ctr, 13) & ""), "0.00")), 14)
            PrintLine(1, E2(0) & E2(1) & E2(2) & E2(3) & E2(4) & E2(5) & E2(6) & E2(7) & E2(8) & E2(9))
            PrnCtr = PrnCtr + 1 'For printing Dot Matrix
            ' Column 0 holds a row code that decides whether a dashed separator follows the row,
            ' and the first matching branch wins. Codes 0, 2, 3, 4, 6, 9, 10, 11, 14, 15, 16, 19,
            ' 20, 21, 24, 25 and 9999 add a separator. Codes 1 and 7, and any code not listed, add
            ' nothing.
            If Val(MsfReport.Item(Ctr, 0)) = 0 Or Val(MsfReport.Item(Ctr, 0)) = 6 Or Val(MsfReport.Item(Ctr, 0)) = 11 Or Val(MsfReport.Item(Ctr, 0)) = 16 Or Val(MsfReport.Item(Ctr, 0)) = 21 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 1 Or Val(MsfReport.Item(Ctr, 0)) = 7 Then
                ' Do Nothing
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 2 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 3 Or Val(MsfReport.Item(Ctr, 0)) = 9 Or Val(MsfReport.Item(Ctr, 0)) = 14 Or Val(MsfReport.Item(Ctr, 0)) = 19 Or Val(MsfReport.Item(Ctr, 0)) = 24 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 4 Or Val(MsfReport.Item(Ctr, 0)) = 10 Or Val(MsfReport.Item(Ctr, 0)) = 15 Or Val(MsfReport.Item(Ctr, 0)) = 20 Or Val(MsfReport.Item(Ctr, 0)) = 25 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 6 Then
                'Do Nothing
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 7 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            ElseIf Val(MsfReport.Item(Ctr, 0)) = 9999 Then
                S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
                PrintLine(1, S1)
                PrnCtr = PrnCtr + 1 'For Printing Dot Matrix
            Else
            End If
        Next
        ' A closing rule and a form feed finish the last page. FileClose frees file number 1 so it
        ' can be reused for the batch file.
        S1 = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, S1)
        PrintLine(1, Chr(12))
        FileClose(1)

        ' The batch file is created only when it is missing, so an existing StkReport.Bat is run
        ' as it stands.
        If Dir(SKCurDir & "\StkReport.Bat") = "" Then
            FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            ' The batch command types the text file into the Prn device, which sends the raw text
            ' to the printer port.
            PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If
        ' Shell is called with Wait set to False, so it returns at once. The "Print Over" message
        ' can therefore appear before the batch file has finished.
        Shell("""" & SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus, False)
        MsgBox("Print Over")

    End Sub
End Class
