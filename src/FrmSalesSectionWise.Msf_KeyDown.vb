' Handles keys on the section-wise sales grid Msf: Ctrl+P prints it, F4 exports it to Excel, and
' Escape resets the entry state. Printing either sends the grid to a page printer through the
' grid's own print dialogs, or writes a 46-column text file and hands it to a batch file that
' copies it to the printer port. The text layout of each grid row is chosen by the code held in
' column 6. The text path and the batch file share file number 1 and the folder in SKCurDir, so
' the text file is closed before the batch file is opened and run.
Partial Public Class FrmSalesSectionWise
    Inherits System.Windows.Forms.Form

    Dim DataFind As Boolean
    Dim EntMode As Integer

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim Title As String = ""
            Dim tit2 As String = ""
            If Trim(CboBranch.Text) <> "" Then
                ' Appending a backtick makes InStr always find one, so the branch name is the text
                ' before the first backtick, or the whole text if there is none; "MAIN`01" gives
                ' "MAIN".
                tit2 = Trim(Mid(Trim(CboBranch.Text), 1, InStr(Trim(CboBranch.Text) & "`", "`") - 1))
            Else
                tit2 = "ALL BRANCH"
            End If
            Title = "SECTION WISE SALES [" & tit2 & "] Date " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' DefaultButton2 makes No the default, so pressing Enter takes the plain-text printer
            ' path.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "A.Sample") = MsgBoxResult.Yes Then
                ' The grid fills {0} and {1} with the page number and page count, and the two tabs
                ' position that footer.
                Msf.PrintGrid("SECTIONWISESALES", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Title, vbTab + vbTab & "Page {0} of {1}")
            Else
                With Msf
                    Dim i As Integer = 0
                    ' The file is opened for output, so each text print replaces the previous
                    ' EstPrint.txt.
                    FileOpen(1, SKCurDir + "\EstPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    For i = 0 To .Rows.Count - 1
                        ' Codes 0, 8, 9 and 10 centre column 0 across 46 characters; a
                        ' 20-character caption gets Space(13). For an odd difference such as 25,
                        ' 12.5 rounds to 12. A caption longer than 46 gives Space a negative
                        ' count, which it rejects.
                        If Trim(.Item(i, 6) & "") = "0" Then
                            PrintLine(1, Space((46 - Len(Trim(.Item(i, 0) & ""))) / 2) + Trim(.Item(i, 0) & ""))
                            PrintLine(1, "")
                        ElseIf Trim(.Item(i, 6) & "") = "1" Then
                            ' Code 1 puts column 0 in the left 23 characters and right-aligns
                            ' column 4 in the other 23, so LSet and RSet cut longer values to fit.
                            PrintLine(1, LSet(Trim(.Item(i, 0) & ""), 23) + RSet(Trim(.Item(i, 4) & ""), 23))
                        ElseIf Trim(.Item(i, 6) & "") = "3" Then
                            PrintLine(1, "----------------------------------------------")
                            ' Widths 11+1+6+1+10+1+5+1+10 add up to the 46-character line, and the
                            ' row is framed by rules.
                            PrintLine(1, LSet(Trim(.Item(i, 0) & ""), 11) + Space(1) + LSet(Trim(.Item(i, 1) & ""), 6) + Space(1) + LSet(Trim(.Item(i, 2) & ""), 10) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                            PrintLine(1, "----------------------------------------------")
                        ElseIf Trim(.Item(i, 6) & "") = "7" Then
                            ' Codes 7, 4, 5, 6 and 13 all print column 2 in 29 characters with
                            ' columns 3 and 5 right-aligned. They differ only in the rules and
                            ' blank line printed before or after the row.
                            PrintLine(1, LSet(Trim(.Item(i, 2) & ""), 29) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                            PrintLine(1, "----------------------------------------------")
                        ElseIf Trim(.Item(i, 6) & "") = "8" Then
                            PrintLine(1, Space((46 - Len(Trim(.Item(i, 0) & ""))) / 2) + Trim(.Item(i, 0) & ""))
                            PrintLine(1, "----------------------------------------------")
                        ElseIf Trim(.Item(i, 6) & "") = "9" Then
                            PrintLine(1, Space((46 - Len(Trim(.Item(i, 0) & ""))) / 2) + Trim(.Item(i, 0) & ""))
                            PrintLine(1, "----------------------------------------------")
                        ElseIf Trim(.Item(i, 6) & "") = "10" Then
                            PrintLine(1, Space((46 - Len(Trim(.Item(i, 0) & ""))) / 2) + Trim(.Item(i, 0) & ""))
                            PrintLine(1, "----------------------------------------------")
                        ElseIf Trim(.Item(i, 6) & "") = "4" Then
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, LSet(Trim(.Item(i, 2) & ""), 29) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                        ElseIf Trim(.Item(i, 6) & "") = "5" Then
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, LSet(Trim(.Item(i, 2) & ""), 29) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                        ElseIf Trim(.Item(i, 6) & "") = "6" Then
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, LSet(Trim(.Item(i, 2) & ""), 29) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                            PrintLine(1, "----------------------------------------------")
                            PrintLine(1, "")
                        ElseIf Trim(.Item(i, 6) & "") = "13" Then
                            PrintLine(1, LSet(Trim(.Item(i, 2) & ""), 29) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                            PrintLine(1, "----------------------------------------------")
                        Else
                            ' Any other code, including an empty cell, prints the same five
                            ' columns as code 3 but without the rules.
                            PrintLine(1, LSet(Trim(.Item(i, 0) & ""), 11) + Space(1) + LSet(Trim(.Item(i, 1) & ""), 6) + Space(1) + LSet(Trim(.Item(i, 2) & ""), 10) + Space(1) + RSet(Trim(.Item(i, 3) & ""), 5) + Space(1) + RSet(Trim(.Item(i, 5) & ""), 10))
                        End If
                    Next

                    ' The file must be closed so its content is complete before the batch file
                    ' copies it.
                    FileClose(1)
                    ' The batch file is written only when it does not already exist, so an
                    ' existing one is reused unchanged.
                    If Dir(SKCurDir + "\EstimatePrint.Bat", FileAttribute.Normal) = "" Then
                        FileOpen(1, SKCurDir + "\EstimatePrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        PrintLine(1, "type """ + SKCurDir + "\EstPrint.txt""" + ">" + "Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    ' Wait is False, so the form stays responsive while the batch file copies the
                    ' text to Prn. The surrounding quotes keep a path with spaces intact.
                    Shell("""" + SKCurDir + "\EstimatePrint.Bat""", AppWinStyle.MinimizedFocus, False)
                End With
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim ObjDlg As New SaveFileDialog, FilNam As String = "", XlObj As Object
            ' Cancelling the dialog leaves FilNam empty, which the next check reports as an
            ' invalid file.
            ObjDlg.Filter = "(*.xls)|*.xls" : If ObjDlg.ShowDialog = Windows.Forms.DialogResult.OK Then FilNam = ObjDlg.FileName
            ObjDlg.Dispose()
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells also writes the fixed header rows and columns to the sheet.
            Msf.SaveExcel(FilNam, "SECTIONWISESALES", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            XlObj = StartExcel()
            ' A Nothing result from StartExcel is taken to mean Excel is missing. The file is
            ' already saved at that point, but it is not opened.
            If XlObj Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            XlObj.Workbooks.Open(FilNam)
            XlObj.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the lot list and its text and returns focus to the From date.
            DataFind = False
            EntMode = 1
            Me.CboLot.Items.Clear()
            Me.CboLot.Text = ""
            Me.DtpFrDate.Focus()
        End If
    End Sub
End Class
