' Handles keys pressed in the grid Msf. Ctrl+P prints the grid, F4 exports it to a spreadsheet and
' Escape resets the form. For Ctrl+P the user picks between two outputs: a paged print with
' preview and dialogs, or a plain-text report grouped by SubProName. The text report is written to
' StkReport.txt in conset.SKCurDir and sent to the printer through a batch file.
Imports System.Data.SqlClient

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' e.Modifiers must equal Control alone, so Ctrl+Shift+P or Ctrl+Alt+P falls through to the
        ' other branches and does nothing.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Yn As String = ""
            ' The company code only changes the dialog's default button: listed codes default to
            ' Yes, all others default to No. The user's answer alone decides the output path.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                Yn = MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo, "S.Sampleuser")
            Else
                Yn = MsgBox("Do You Want Lazer Print", vbDefaultButton2 + vbQuestion + vbYesNo, "S.Sampleuser")
            End If
            ' Yes takes the paged grid print; No writes the plain-text report.
            If Yn = vbYes Then
                Dim i As Integer
                Dim PrnDoc As System.Drawing.Printing.PrintDocument
                Dim Report As String = ""
                PrnDoc = Msf.PrintParameters.PrintDocument
                With PrnDoc.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 75
                    .Margins.Top = 400
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                End With
                i = 0
                Report = ""
                Dim StrBranch As String = ""
                ' Builds a comma-joined branch list from every item in CboBranch, keeping the text
                ' before the first backtick. For example, items "101`Main" and "102`East" give
                ' "101,102". Each item must contain a backtick, because with none InStr returns 0
                ' and Mid is asked for a length of -1, which raises an error.
                For i = 0 To CboBranch.Items.Count - 1
                    If Not Trim(StrBranch) = "" Then StrBranch += ","
                    StrBranch += Trim(Mid(Trim(CboBranch.Items(i)), 1, InStr(Trim(CboBranch.Items(i)), "`") - 1))
                Next
                Report = "TAG PLUS REPORT "
                ' The range shows DtpDate twice, so the start and end dates are always the same
                ' day.
                Report += Format(DtpDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpDate.Value, "dd/MMM/yyyy")
                Dim HEADER As String = ""
                ' Four groups of company codes get fixed address blocks; any other code builds its
                ' header from conset.COM and conset.city.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    HEADER = " " + vbTab + "SAMPLE JEWELLERY MART" + vbCrLf + "10, Market Street," + vbCrLf + "NORTHTOWN" + vbCrLf + "SAMPLE STATE" + vbCrLf + "Branch : " + StrBranch + vbCrLf + Report
                ElseIf UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then
                    HEADER = " " + vbTab + "SAMPLE JEWELLERY MART" + vbCrLf + "20/30, Market Street," + vbCrLf + "NORTHTOWN" + vbCrLf + "SAMPLE STATE" + vbCrLf + "Branch : " + StrBranch + vbCrLf + Report
                ElseIf UCase(Trim(conset.compcode)) = "SRRI0" Then
                    HEADER = " " + vbTab + "SAMPLE JEWELLERY MART" + vbCrLf + "4/100-2, Ring Road," + vbCrLf + "EASTVILLE" + vbCrLf + "SAMPLE STATE" + vbCrLf + "Branch : " + StrBranch + vbCrLf + Report
                ElseIf UCase(Trim(conset.compcode)) = "SRRC8" Then
                    HEADER = " " + vbTab + "SAMPLE JEWELLERY MART" + vbCrLf + "Near Post Office, Station Road," + vbCrLf + "WESTFIELD" + vbCrLf + "SAMPLE STATE" + vbCrLf + "Branch : " + StrBranch + vbCrLf + Report
                Else
                    HEADER = " " + vbTab + conset.COM + vbCrLf + conset.city + vbCrLf + "Branch : " + StrBranch + vbCrLf + Report
                End If

                Dim STRFOOTER As String = ""
                ' STRFOOTER is still empty here, so the comma is never added and the footer is
                ' only a tab plus the page line.
                If Not Trim(STRFOOTER) = "" Then STRFOOTER += ", "
                STRFOOTER = " " + vbTab + STRFOOTER + vbCrLf + "  Page {0} of {1}"

                Dim ft As New System.Drawing.Font("Times New Roman", 8, FontStyle.Regular)
                With Msf.PrintParameters
                    .FooterFont = ft
                End With
                Dim ft1 As New System.Drawing.Font("Times New Roman", 10, FontStyle.Regular)
                With Msf.PrintParameters
                    .HeaderFont = ft1
                End With

                ' Scales the grid to the page width and shows the page setup, print and preview
                ' dialogs before printing.
                Msf.PrintGrid("TAGPLUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HEADER, STRFOOTER)
            Else
                Dim RetStr As String = "", OldStr As String = ""
                Dim Arr(5) As String
                Dim Bar As Integer = 0, BarsRes As Double = 0
                Dim BarsRes1 As Double = 0
                ' Channel 1 is shared with the batch file written below, so it must be closed
                ' before it is reopened.
                FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                RetStr = "PLUS REPORT"
                ' Each line is prefixed with printer control bytes that are passed through
                ' unchanged.
                PrintLine(1, "" & Chr(27) & "!" & " " & Trim(RetStr) & "" & Chr(27) & "!" & Chr(1) & "")
                RetStr = "Date: " + Format(DtpDate.Value, "dd/MM/yyyy") + " - " + Format(DtpDate.Value, "dd/MM/yyyy") + " : " & DateTime.Now.ToLongTimeString
                PrintLine(1, "" & Chr(27) & "!" & Chr(14) + RetStr)
                PrintLine(1, "")

                BarsRes = 0
                BarsRes1 = 0
                With Msf
                    ' Skips row 0 and stops before the last row, which is printed separately after
                    ' the totals. Rows must be sorted by SubProName, because a name that comes
                    ' back after a different one starts a second group with its own header and
                    ' total.
                    For Bar = 1 To .Rows.Count - 2
                        ' A change of SubProName, compared without regard to case or spaces,
                        ' closes the previous group and opens a new one. The first row always
                        ' counts as a change because OldStr starts empty.
                        If Not UCase(Trim(OldStr)) = UCase(Trim(.Item(Bar, "SubProName") & "")) Then
                            If Bar = 1 Then
                                RetStr = "----------------------------------------------"
                                PrintLine(1, RetStr)
                                PrintLine(1, "")
                            End If
                            ' A group whose pieces and weights all come to zero gets no TOTAL
                            ' line.
                            If Not Val(BarsRes) = 0 Or Not Val(BarsRes1) = 0 Then
                                Arr(0) = LSet("TOTAL", 20)
                                Arr(1) = RSet(Format(Val(BarsRes), "0.0"), 10)
                                Arr(2) = RSet(Format(Val(BarsRes1), "0.000"), 14)
                                RetStr = "----------------------------------------------"
                                PrintLine(1, RetStr)
                                PrintLine(1, "" & Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                                RetStr = "----------------------------------------------"
                                PrintLine(1, RetStr)
                                BarsRes = 0
                                BarsRes1 = 0
                                PrintLine(1, "")
                            End If
                            OldStr = UCase(Trim(.Item(Bar, "SubProName") & ""))
                            Arr(0) = LSet("TAG_NO", 20)
                            Arr(1) = RSet("PIECES", 10)
                            Arr(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, "" & Trim(OldStr))
                            RetStr = "----------------------------------------------"
                            PrintLine(1, RetStr)
                            PrintLine(1, "" & Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                            RetStr = "----------------------------------------------"
                            PrintLine(1, RetStr)
                        End If
                        Arr(0) = LSet(Trim(.Item(Bar, "TagId") & ""), 20)
                        Arr(1) = RSet(Format(Val(Trim(.Item(Bar, "Pieces") & "")), "0.0"), 10)
                        Arr(2) = RSet(Format(Val(Trim(.Item(Bar, "GrsWeight") & "")), "0.000"), 14)
                        ' When the gross weight is zero, the RateID value is printed in the weight
                        ' column. For example, weight 0 and rate 1500 print "1500.000", and that
                        ' value is also added to the weight total.
                        If Val(Arr(2)) = 0 Then Arr(2) = RSet(Format(Val(Trim(.Item(Bar, "RateID") & "")), "0.000"), 14)
                        ' Totals are summed from the rounded, formatted text, so a Pieces value of
                        ' 2.34 adds 2.3.
                        BarsRes += Val(Arr(1))
                        BarsRes1 += Val(Arr(2))
                        PrintLine(1, "" & Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                    Next
                    ' Prints the total for the last group, which the loop never closes itself.
                    If Not Val(BarsRes) = 0 Or Not Val(BarsRes1) = 0 Then
                        Arr(0) = LSet("TOTAL", 20)
                        Arr(1) = RSet(Format(Val(BarsRes), "0.0"), 10)
                        Arr(2) = RSet(Format(Val(BarsRes1), "0.000"), 14)
                        RetStr = "----------------------------------------------"
                        PrintLine(1, RetStr)
                        PrintLine(1, "" & Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                        RetStr = "----------------------------------------------"
                        PrintLine(1, RetStr)
                        BarsRes = 0
                        BarsRes1 = 0
                    End If
                    ' Bar now holds the index of the last row: the For loop leaves it one past its
                    ' end, or at 1 when the grid has exactly two rows. That row is printed under
                    ' the totals without being added to them. With only a header row, Bar is 1 and
                    ' nothing is printed.
                    If Bar < .Rows.Count Then
                    Arr(0) = LSet(Trim(.Item(Bar, "TagId")), 20)
                    Arr(1) = RSet(Format(Val(Trim(.Item(Bar, "Pieces") & "")), "0.0"), 10)
                    Arr(2) = RSet(Format(Val(Trim(.Item(Bar, "GrsWeight") & "")), "0.000"), 14)
                    If Val(Arr(2)) = 0 Then Arr(2) = RSet(Format(Val(Trim(.Item(Bar, "RateID") & "")), "0.000"), 14)
                    PrintLine(1, "" & Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                    RetStr = "----------------------------------------------"
                    PrintLine(1, RetStr)
                    End If
                End With
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, "" & Chr(27) + "i") 'Cut Page 
                Finally
                    ' Closes the report even if writing fails, so channel 1 is free for the batch
                    ' file.
                    FileClose(1)
                End Try
                ' The batch file is written only when it does not exist yet. An existing one is
                ' reused as it is, even if it names a different directory.
                If Dir(conset.SKCurDir & "\StkReport40.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, conset.SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & conset.SKCurDir & "\StkReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell returns without waiting, so "Print Over" can appear before the copy to the
                ' printer has finished.
                Shell("""" & conset.SKCurDir & "\StkReport40.Bat""")
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid to an .xls file chosen by the user.
            Dim Fs As New SaveFileDialog
            Dim Filename As String = ""
            Fs.Filter = "(*.xls)|*.xls"
            If Fs.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Filename = Fs.FileName
            End If
            Fs.Dispose()
            ' Cancelling the dialog leaves Filename empty, which shows this message and stops.
            If Trim(Filename) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            ' Saves with the fixed header cells included, so the file keeps its column titles.
            Msf.SaveExcel(Filename, "PlusReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp
            xlApp = StartExcel()
            ' The Excel check runs after the save, so the saved file is kept even when Excel
            ' cannot be started.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", 16) : Exit Sub
            End If
            xlApp.Workbooks.Open(Filename)
            xlApp.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the lot list and hides FrameView. It then sets EntMode to 1 and runs
            ' CmdAdd_Click as if its button had been clicked.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            FrameView.Visible = False
            Call CmdAdd_Click(CmdAdd, conset.SKClick)
        End If
    End Sub
End Class
