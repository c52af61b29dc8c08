' Handles keys on the result grid. Ctrl+P prints, F4 exports to an Excel file and opens it, Escape
' leaves the result view, and F1 copies the current cell. For Ctrl+P, a Yes to the laser question
' prints through the grid's own print path, with page setup, preview and a header built from the
' checked branches, the summary flag and the period. No writes a fixed-width text file grouped by
' SubProName with subtotals and sends it to the printer through a batch file. Escape clears
' DataFind, which the row-change detail lookup checks, so no further lookups run until it is set
' again.
Partial Public Class FrmTagedPlusReport
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim PrtFlag As Integer
        ' Modifiers must equal Keys.Control exactly, so only Ctrl+P sets the flag; Ctrl+Shift+P
        ' does nothing.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then PrtFlag = 1
        If PrtFlag = 1 Then
            Dim Msg As String
            Msg = ""
            ' Company codes are trimmed and upper-cased before comparison. Codes in this list get
            ' the question with Yes as the default button; all others get No as the default, so
            ' pressing Enter there takes the text-printer path.
            If UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
                Msg = MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + vbYesNo, "A.Sample")
            Else
                Msg = MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "A.Sample")
            End If
            ' Any answer other than Yes falls through to the text-file branch.
            If Msg = vbYes Then
                Dim pubBranch As String
                pubBranch = ""
                Dim PrintDoc As System.Drawing.Printing.PrintDocument
                PrintDoc = Msf.PrintParameters.PrintDocument
                With PrintDoc.DefaultPageSettings
                    .Landscape = False
                    ' These five codes get smaller top and bottom margins. Page margins are in
                    ' hundredths of an inch, so 200 is two inches against the default top margin
                    ' of four inches.
                    If UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" Or UCase(Trim(compcode)) = "SRRE0" Then
                        .Margins.Left = 100
                        .Margins.Top = 200
                        .Margins.Bottom = 200
                        .Margins.Right = 100
                    Else
                        .Margins.Left = 75
                        .Margins.Top = 400
                        .Margins.Bottom = 300
                        .Margins.Right = 100
                    End If
                End With
                Dim bcnt As Integer
                Dim t1 As Integer
                bcnt = 0
                pubBranch = ""
                Dim TmpBranch As String
                TmpBranch = ""
                ' Builds a comma-separated list of checked branch names, taking the text before
                ' the first backtick of each item and skipping the ALL item. For example, with
                ' items ALL, North`12 and South`14 and the last two checked, TmpBranch becomes
                ' North,South.
                With CboBranch
                    For t1 = 0 To .Items.Count - 1
                        If .Items(t1).Checked = True Then
                            If Trim(TmpBranch) <> "" Then
                                TmpBranch = TmpBranch + ","
                            End If
                            If Trim(Mid(Trim(.Items(t1).Text), 1, 10)) <> "ALL" Then
                                TmpBranch = TmpBranch + Trim(Mid(.Items(t1).Text, 1, InStr(Trim(.Items(t1).Text), "`") - 1))
                            End If
                        End If
                    Next
                End With
                ' When no named branch is checked, including when only ALL is checked, the title
                ' says All Branch.
                If Trim(TmpBranch) = "" Then TmpBranch = "All Branch"
                ' The title is the branch list in brackets, then [ Summary ] when that box is
                ' checked, then the period with both dates in dd/MMM/yyyy form.
                pubBranch = "TAG PLUS REPORT[" & TmpBranch & "] "
                If Chksummary.Checked = True Then
                    pubBranch = pubBranch + "[ Summary ] "
                End If
                pubBranch = pubBranch + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MMM/yyyy")
                Dim strHead As String
                Dim CenterAlignHead As String
                strHead = ""
                ' Each header starts with a blank and a tab, so the title text comes after the
                ' tab. The listed codes get a fixed address block, and every other code uses COM
                ' and city.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                    strHead = " " & vbTab & "SAMPLE STORES" & vbCrLf & "12, Market Street," & vbCrLf & "TOWN ONE" & vbCrLf & "SAMPLE STATE" & vbCrLf & "Branch : " + TmpBranch + vbCrLf & pubBranch + ""
                ElseIf UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Then
                    strHead = " " & vbTab & "SAMPLE STORES" & vbCrLf & "34/56, Market Street," & vbCrLf & "TOWN ONE" & vbCrLf & "SAMPLE STATE" & vbCrLf & "Branch : " + TmpBranch + vbCrLf & pubBranch + ""
                ElseIf UCase(Trim(compcode)) = "SRRI0" Then
                    strHead = " " & vbTab & "SAMPLE STORES" & vbCrLf & "7/89-1, Ring Road," & vbCrLf & "TOWN TWO" & vbCrLf & "SAMPLE STATE" & vbCrLf & "Branch : " + TmpBranch + vbCrLf & pubBranch + ""
                ElseIf UCase(Trim(compcode)) = "SRRC8" Then
                    strHead = " " & vbTab & "SAMPLE STORES" & vbCrLf & "Near Post Office, Station Road," & vbCrLf & "TOWN THREE" & vbCrLf & "SAMPLE STATE" & vbCrLf & "Branch : " + TmpBranch + vbCrLf & pubBranch + ""
                Else
                    strHead = " " & vbTab & COM & vbCrLf & city & vbCrLf & "Branch : " + TmpBranch + vbCrLf & pubBranch + ""
                End If
                CenterAlignHead = ""
                ' CenterAlignHead was just cleared, so no comma is added here. The footer is a
                ' blank, a tab, a line break and the page counter, whose {0} and {1} the grid
                ' fills with the page number and page count.
                If Trim(CenterAlignHead) <> "" Then CenterAlignHead += ", "
                CenterAlignHead = " " & vbTab + CenterAlignHead + vbCrLf + "  Page {0} of {1}"
                Dim ft1 As Font
                ft1 = New Font("Times New Roman", 8, FontStyle.Regular)
                Msf.PrintParameters.FooterFont = ft1
                Dim f As Font
                f = New Font("Times New Roman", 10, FontStyle.Regular)
                Msf.PrintParameters.HeaderFont = f
                ' The flags scale the grid to the page width, stretch the last column, and show
                ' the page setup and preview dialogs before anything prints.
                Msf.PrintGrid("TAGPLUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage + C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog, strHead, CenterAlignHead)

            Else

                Dim TotPcs As Double
                Dim TotNetWeight As Double
                Dim PrnLine As String
                Dim TmpSubProCode As String
                PrnLine = ""
                TmpSubProCode = ""
                Dim Str(5) As String
                Dim bdg2 As Integer
                bdg2 = 0
                ' Each print rewrites StkReport.txt in the program folder as file number 1; the
                ' batch-file write below reuses that number after this file is closed.
                FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrnLine = "PLUS REPORT"

                ' Lines that start with ESC ! switch the printer's print mode; the bytes after it
                ' are sent as they stand.
                PrintLine(1, Chr(27) & "!" & " " & Trim(PrnLine) & Chr(27) & "!" & Chr(1))
                PrnLine = "Date: " + Format(DtpFrDate.Value, "dd/MM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MM/yyyy") + " : " & Date.Now.ToLongTimeString
                PrintLine(1, Chr(27) & "!" & Chr(14) & PrnLine)
                PrintLine(1, Chr(27) & "!" & Chr(1))
                TotPcs = 0
                TotNetWeight = 0
                With Msf
                    ' Rows run from 1 to Rows.Count - 2, so row 0 and the last row are skipped
                    ' here; the last row is printed after the loop.
                    For bdg2 = 1 To .Rows.Count - 2
                        ' A new group starts when SubProName changes, ignoring case and spaces.
                        ' With rows A, A, B the output is the A heading, two tag lines, the A
                        ' total, then the B heading.
                        If UCase(Trim(TmpSubProCode)) <> UCase(Trim(.Item(bdg2, "SubProName") & "")) Then
                            If bdg2 = 1 Then
                                PrnLine = "----------------------------------------------"
                                PrintLine(1, PrnLine)
                                PrintLine(1, Chr(27) & "!" & Chr(1))
                            End If
                            ' No total prints before the first group because both sums are still
                            ' 0. A group whose pieces and weights all come to 0 also gets no total
                            ' line.
                            If Val(TotPcs) <> 0 Or Val(TotNetWeight) <> 0 Then
                                Str(0) = LSet("TOTAL", 20)
                                Str(1) = RSet(Format(Val(TotPcs), "0.0"), 10)
                                Str(2) = RSet(Format(Val(TotNetWeight), "0.000"), 14)
                                PrnLine = "----------------------------------------------"
                                PrintLine(1, PrnLine)
                                PrintLine(1, Chr(27) & "!" & Chr(14) & Str(0) & Str(1) & Str(2))
                                PrnLine = "----------------------------------------------"
                                PrintLine(1, PrnLine)
                                TotPcs = 0
                                TotNetWeight = 0
                                PrintLine(1, Chr(27) & "!" & Chr(1))
                            End If
                            TmpSubProCode = UCase(Trim(.Item(bdg2, "SubProName") & ""))
                            Str(0) = LSet("TAG_NO", 20)
                            Str(1) = RSet("PIECES", 10)
                            Str(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, Trim(TmpSubProCode))
                            PrnLine = "----------------------------------------------"
                            PrintLine(1, PrnLine)
                            PrintLine(1, Chr(27) & "!" & Chr(14) & Str(0) & Str(1) & Str(2))
                            PrnLine = "----------------------------------------------"
                            PrintLine(1, PrnLine)
                        End If
                        ' LSet and RSet pad to fixed widths of 20, 10 and 14 and cut longer text,
                        ' so a tag number longer than 20 characters is truncated.
                        Str(0) = LSet(Trim(.Item(bdg2, "TagId") & ""), 20)
                        Str(1) = RSet(Format(Val(Trim(.Item(bdg2, "Pieces") & "")), "0.0"), 10)
                        Str(2) = RSet(Format(Val(Trim(.Item(bdg2, "GrsWeight") & "")), "0.000"), 14)
                        ' When the gross weight formats to 0.000, RateID is printed in the weight
                        ' column instead. That rate is also added to TotNetWeight on the next
                        ' lines, so a tag with weight 0 and rate 1500 adds 1500 to the group
                        ' total.
                        If Val(Str(2)) = 0 Then
                            Str(2) = RSet(Format(Val(Trim(.Item(bdg2, "RateID") & "")), "0.000"), 14)
                        End If
                        ' Totals are summed from the already formatted text, so each value is
                        ' first rounded to 0.0 or 0.000. A piece count of 1.04 adds 1.0. Val skips
                        ' the leading padding spaces.
                        TotPcs = TotPcs + Val(Str(1))
                        TotNetWeight = TotNetWeight + Val(Str(2))
                        PrintLine(1, Chr(27) & "!" & Chr(14) & Str(0) & Str(1) & Str(2))
                    Next
                    ' The last group's total is printed here, because the loop only prints a
                    ' group's total when the next group begins.
                    If Val(TotPcs) <> 0 Or Val(TotNetWeight) <> 0 Then
                        Str(0) = LSet("TOTAL", 20)
                        Str(1) = RSet(Format(Val(TotPcs), "0.0"), 10)
                        Str(2) = RSet(Format(Val(TotNetWeight), "0.000"), 14)
                        PrnLine = "----------------------------------------------"
                        PrintLine(1, PrnLine)
                        PrintLine(1, Chr(27) & "!" & Chr(14) & Str(0) & Str(1) & Str(2))
                        PrnLine = "----------------------------------------------"
                        PrintLine(1, PrnLine)
                        TotPcs = 0
                        TotNetWeight = 0
                    End If
                    'GRAND TOTAL
                    Str(0) = LSet(Trim(.Item(bdg2, "TagId")), 20)
                    ' After the loop bdg2 equals Rows.Count - 1, the last grid row. That row's own
                    ' pieces and weight, or its RateID when the weight is 0, are printed as the
                    ' grand total line without being summed here.
                    Str(1) = RSet(Format(Val(Trim(.Item(bdg2, "Pieces") & "")), "0.0"), 10)
                    Str(2) = RSet(Format(Val(Trim(.Item(bdg2, "GrsWeight") & "")), "0.000"), 14)
                    If Val(Str(2)) = 0 Then
                        Str(2) = RSet(Format(Val(Trim(.Item(bdg2, "RateID") & "")), "0.000"), 14)
                    End If
                    PrintLine(1, Chr(27) & "!" & Chr(14) & Str(0) & Str(1) & Str(2))
                    PrnLine = "----------------------------------------------"
                    PrintLine(1, PrnLine)
                End With
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) & "i")
                ' The text file is closed before the batch file runs, so all its lines are written
                ' to disk when it is sent to the printer.
                FileClose(1)
                ' The batch file is only created when it does not exist. An existing
                ' StkReport40.Bat is run as it stands, so changing the print command means editing
                ' or deleting that file.
                If Dir(SKCurDir & "\StkReport40.Bat", FileAttribute.Normal) = "" Then
                    FileOpen(1, SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\StkReport.txt""" & ">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Window style 2 runs the batch minimized. Shell does not wait by default, so
                ' Print Over can appear before the printer has the data.
                Shell("""" & SKCurDir & "\StkReport40.Bat""", 2)
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim save As New SaveFileDialog
            Dim FileName As String
            FileName = ""
            save.Filter = "(*.xls)|*.xls"


            If save.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = save.FileName
            End If
            save.Dispose()
            ' Cancelling the dialog leaves FileName empty, which ends the export before anything
            ' is saved.
            If Trim(FileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the grid's fixed rows and columns too, on a sheet named
            ' PlusReport.
            Msf.SaveExcel(FileName, "PlusReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim App As Object
            App = StartExcel()
            ' The workbook has already been saved at this point, so this message only means Excel
            ' could not be started to open it.
            If App Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", vbCritical)
                Exit Sub
            End If
            ' App is late-bound, so the workbook is opened through the Excel object model at run
            ' time.
            App.Workbooks.Open(FileName)
            App.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape resets the screen: DataFind is cleared so row changes stop loading details,
            ' the lot box is emptied, Tbl1 is shown while Tbl2 and FrameView are hidden, and focus
            ' returns to the from date.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            DtpFrDate.Focus()
            Exit Sub

        ElseIf e.KeyCode = Keys.F1 Then
            ' Blank cells end here because Clipboard.SetText rejects an empty string.
            If Trim(Msf(Msf.Row, Msf.Col) & "") = "" Then Exit Sub
            Clipboard.SetText(Msf(Msf.Row, Msf.Col) & "")
            MsgBox("Copied")
            Exit Sub
        End If
    End Sub

End Class
