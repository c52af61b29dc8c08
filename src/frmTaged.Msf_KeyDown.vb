' Handles key presses on the Msf grid: Ctrl+P prints it, F4 exports it to Excel and Escape closes
' the view and resets the entry form. Printing takes one of two paths. A Yes answer prints the
' grid as a page through PrintGrid, with a page header and footer. A No answer writes a plain text
' report to StkReport.txt, grouped by SubProName with subtotals, then sends it to the printer
' through a batch file. Both text files use file number 1, so each must be closed before the next
' is opened.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If (e.KeyCode = Keys.P And e.Modifiers = Keys.Control) Then

            Dim msgval As String = ""
            ' Only the question's default button depends on the company code: for the codes
            ' listed, Yes is the default; for any other code, vbDefaultButton2 makes No the
            ' default.
            If UCase(Trim(COMPCODE)) = "SRRV0" Or UCase(Trim(COMPCODE)) = "SRR11" Or UCase(Trim(COMPCODE)) = "SRRAQ" Or UCase(Trim(COMPCODE)) = "SRRAR" Or UCase(Trim(COMPCODE)) = "SRRA0" Or UCase(Trim(COMPCODE)) = "SRRD0" _
           Or UCase(Trim(COMPCODE)) = "SRRB4" Or UCase(Trim(COMPCODE)) = "SRRB5" Or UCase(Trim(COMPCODE)) = "SRRR0" Or UCase(Trim(COMPCODE)) = "SRRA4" Or UCase(Trim(COMPCODE)) = "SRRE8" Or UCase(Trim(COMPCODE)) = "SRRH0" _
             Or UCase(Trim(COMPCODE)) = "SRRI0" Or UCase(Trim(COMPCODE)) = "SRRC8" Or UCase(Trim(COMPCODE)) = "AEJ12" Or UCase(Trim(COMPCODE)) = "SRRB8" Or UCase(Trim(COMPCODE)) = "SRRC7" Or UCase(Trim(COMPCODE)) = "SRRD4" Or _
           UCase(Trim(COMPCODE)) = "SRRC9" Or UCase(Trim(COMPCODE)) = "SRRB1" Or UCase(Trim(COMPCODE)) = "SRRC4" Or UCase(Trim(COMPCODE)) = "SRRB7" Or UCase(Trim(COMPCODE)) = "SRRB2" Or UCase(Trim(COMPCODE)) = "SRRD8" Or _
           UCase(Trim(COMPCODE)) = "SRRE5" Or UCase(Trim(COMPCODE)) = "SRRE1" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "SRRD9" Or _
           UCase(Trim(COMPCODE)) = "SRRB6" Or UCase(Trim(COMPCODE)) = "SRRP0" Or UCase(Trim(COMPCODE)) = "SRRA7" Or UCase(Trim(COMPCODE)) = "SRR83" Or UCase(Trim(COMPCODE)) = "SRRL0" Or UCase(Trim(COMPCODE)) = "SRRG0" Or _
           UCase(Trim(COMPCODE)) = "MMMMM" Or UCase(Trim(COMPCODE)) = "IIIII" Or UCase(Trim(COMPCODE)) = "RRRRR" Or UCase(Trim(COMPCODE)) = "JJJJJ" Or UCase(Trim(COMPCODE)) = "NNNNN" Or UCase(Trim(COMPCODE)) = "SRRQ0" Or _
           UCase(Trim(COMPCODE)) = "SRRE0" Or UCase(Trim(COMPCODE)) = "DDDDD" Or UCase(Trim(COMPCODE)) = "KKKKK" Then
                msgval = MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo, "K.Example")
            Else
                msgval = MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo + vbDefaultButton2, "K.Example")
            End If


            If msgval = vbYes Then
                Dim PrnName As String = ""
                ' Page margins are in hundredths of an inch, so a top margin of 400 is four inches
                ' and leaves room for the multi-line header.
                With Msf.PrintParameters.PrintDocument.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 75
                    .Margins.Top = 400
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                End With
                Dim i As Integer = 0
                Dim strFilter As String
                strFilter = ""
                Dim BranchFil As String = ""
                ' Builds a comma-separated list from the text before the backtick in each branch
                ' item, for example items "12`Main" and "15`Town" give "12,15".
                For i = 0 To CboBranch.Items.Count - 1
                    If Trim(BranchFil) <> "" Then BranchFil = BranchFil & ","
                    BranchFil = BranchFil & Trim(Mid(Trim(CboBranch.Items(i)), 1, InStr(Trim(CboBranch.Items(i)), "`") - 1))
                Next
                Dim FooText As String
                strFilter = "TAG PLUS REPORT "
                ' The same picker value is used for both ends of the range, so the report always
                ' covers a single day.
                strFilter = strFilter & Format(DtpDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpDate.Value, "dd/MMM/yyyy")
                FooText = ""
                ' A few company codes get fixed header text; every other code uses the COM and
                ' city values.
                If UCase(Trim(COMPCODE)) = "SRRA4" Or UCase(Trim(COMPCODE)) = "SRR83" Or UCase(Trim(COMPCODE)) = "SRRL0" Then
                    FooText = " " & vbTab & "SAMPLE JEWELS" & vbCrLf & _
                    "12, Market Street," & vbCrLf & _
                    "EASTVILLE" & vbCrLf & _
                    "SAMPLE STATE" & vbCrLf & _
                    "Branch : " & BranchFil & vbCrLf & _
                    strFilter
                ElseIf UCase(Trim(COMPCODE)) = "SRRE8" Or UCase(Trim(COMPCODE)) = "SRRH0" Then
                    FooText = " " & vbTab & "SAMPLE JEWELS" & vbCrLf & _
                    "34/56, Market Street," & vbCrLf & _
                    "EASTVILLE" & vbCrLf & _
                    "SAMPLE STATE" & vbCrLf & _
                    "Branch : " & BranchFil & vbCrLf & _
                    strFilter
                ElseIf UCase(Trim(COMPCODE)) = "SRRI0" Then
                    FooText = " " & vbTab & "SAMPLE JEWELS" & vbCrLf & _
                   "7/89, Ring Road," & vbCrLf & _
                   "WESTVILLE" & vbCrLf & _
                    "SAMPLE STATE" & vbCrLf & _
                    "Branch : " & BranchFil & vbCrLf & _
                    strFilter
                ElseIf UCase(Trim(COMPCODE)) = "SRRC8" Then
                    FooText = " " & vbTab & "SAMPLE JEWELS" & vbCrLf & _
                   "Near City Bank, Main Bypass," & vbCrLf & _
                   "NORTHVILLE" & vbCrLf & _
                    "SAMPLE STATE" & vbCrLf & _
                    "Branch : " & BranchFil & vbCrLf & _
                    strFilter
                Else
                    FooText = " " & vbTab & COM & vbCrLf & _
                     city & vbCrLf & _
                      "Branch : " & BranchFil & vbCrLf & _
                      strFilter
                End If

                Dim FooLeft As String
                FooLeft = ""
                ' FooLeft is empty at this point, so no comma is added and the footer is just a
                ' tab, a line break and the page counter.
                If Trim(FooLeft) <> "" Then FooLeft = FooLeft & ", "
                Dim pagenumber As String
                pagenumber = " " & vbTab & FooLeft & vbCrLf & "  Page {0} of {1}"

                ' FooText is passed as PrintGrid's header argument and pagenumber as its footer,
                ' so the 10-point font applies to FooText and the 8-point font to the page line.
                Dim fnt As Font = New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                Msf.PrintParameters.FooterFont = fnt
                Dim fnt1 As Font = New Font("Times New Roman (Western)", 10, FontStyle.Regular)
                Msf.PrintParameters.HeaderFont = fnt1
                ' Four flags are combined, so the user sees the preview, page setup and print
                ' dialogs before anything is printed.
                Msf.PrintGrid("TAGPLUSREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, FooText, pagenumber)
            Else
                Dim PrnName As String = ""
                Dim PrnStr(), LstSubPro As String
                Dim j As Integer = 0
                PrnStr = New String(5) {}
                LstSubPro = ""
                ' Opening for Output replaces any earlier StkReport.txt, so each run starts a new
                ' report.
                FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                PrnName = "PLUS REPORT"
                ' The Chr(27) sequences are printer control codes written into the text, so the
                ' file only looks right when it is sent straight to the printer.
                PrintLine(1, Chr(27) & "! " & Trim(PrnName) & Chr(27) & "!" & Chr(1))
                PrnName = "Date: " & Format(DtpDate.Value, "dd/MM/yyyy") & " - " & Format(DtpDate.Value, "dd/MM/yyyy") & " : " & Now.ToLongTimeString
                PrintLine(1, Chr(27) & "!" & Chr(14) & PrnName)
                PrintLine(1, "")
                Dim locTP As Double = 0
                Dim locTW As Double = 0
                With Msf
                    ' Rows from 1 to Count-2 are grouped here. Row 0 is skipped, and the last row
                    ' is written after the loop without being added to a subtotal.
                    For j = 1 To .Rows.Count - 2
                        ' A new group starts whenever SubProName changes between rows, so rows
                        ' must already be sorted by it, or one name gets several groups.
                        If UCase(Trim(LstSubPro)) <> UCase(Trim(.Item(j, "SubProName") & "")) Then
                            ' On the first row the totals are still zero, so only the opening
                            ' separator is written and no TOTAL line appears.
                            If j = 1 Then
                                PrnName = "----------------------------------------------"
                                PrintLine(1, PrnName)
                                PrintLine(1, "")
                            End If
                            ' Prints the finished group's subtotal before the next heading. It is
                            ' skipped when both totals are zero.
                            If Val(locTP) <> 0 Or Val(locTW) <> 0 Then
                                PrnStr(0) = LSet("TOTAL", 20)
                                PrnStr(1) = RSet(Format(Val(locTP), "0.0"), 10)
                                PrnStr(2) = RSet(Format(Val(locTW), "0.000"), 14)
                                PrnName = "----------------------------------------------"
                                PrintLine(1, PrnName)
                                PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr(0) & PrnStr(1) & PrnStr(2))
                                PrnName = "----------------------------------------------"
                                PrintLine(1, PrnName)
                                locTP = 0
                                locTW = 0
                                PrintLine(1, "")
                            End If
                            LstSubPro = UCase(Trim(.Item(j, "SubProName") & ""))
                            PrnStr(0) = LSet("TAG_NO", 20)
                            PrnStr(1) = RSet("PIECES", 10)
                            PrnStr(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, Trim(LstSubPro))
                            PrnName = "----------------------------------------------"
                            PrintLine(1, PrnName)
                            PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr(0) & PrnStr(1) & PrnStr(2))
                            PrnName = "----------------------------------------------"
                            PrintLine(1, PrnName)
                        End If
                        PrnStr(0) = LSet(Trim(.Item(j, "TagId") & ""), 20)
                        PrnStr(1) = RSet(Format(Val(Trim(.Item(j, "Pieces") & "")), "0.0"), 10)
                        PrnStr(2) = RSet(Format(Val(Trim(.Item(j, "GrsWeight") & "")), "0.000"), 14)
                        ' When the weight formats to 0.000, the RateID value is shown in that
                        ' column instead and is also added to the weight total.
                        If Val(PrnStr(2)) = 0 Then
                            PrnStr(2) = RSet(Format(Val(Trim(.Item(j, "RateID") & "")), "0.000"), 14)
                        End If
                        ' The totals are summed from the formatted strings, so each value is
                        ' rounded before it is added, for example 2.26 pieces adds 2.3.
                        locTP = locTP + Val(PrnStr(1))
                        locTW = locTW + Val(PrnStr(2))
                        PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr(0) & PrnStr(1) & PrnStr(2))
                    Next

                    ' Prints the subtotal of the last group, which the loop never closes because
                    ' no later name change triggers it.
                    If Val(locTP) <> 0 Or Val(locTW) <> 0 Then
                        PrnStr(0) = LSet("TOTAL", 20)
                        PrnStr(1) = RSet(Format(Val(locTP), "0.0"), 10)
                        PrnStr(2) = RSet(Format(Val(locTW), "0.000"), 14)
                        PrnName = "----------------------------------------------"
                        PrintLine(1, PrnName)
                        PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr(0) & PrnStr(1) & PrnStr(2))
                        PrnName = "----------------------------------------------"
                        PrintLine(1, PrnName)
                        locTP = 0
                        locTW = 0
                    End If
                    ' After the loop, j equals Rows.Count - 1, so these lines print the final grid
                    ' row on its own, after the last subtotal.
                    PrnStr(0) = LSet(Trim(.Item(j, "TagId")), 20)
                    PrnStr(1) = RSet(Format(Val(Trim(.Item(j, "Pieces") & "")), "0.0"), 10)
                    PrnStr(2) = RSet(Format(Val(Trim(.Item(j, "GrsWeight") & "")), "0.000"), 14)
                    If Val(PrnStr(2)) = 0 Then
                        PrnStr(2) = RSet(Format(Val(Trim(.Item(j, "RateID") & "")), "0.000"), 14)
                    End If
                    PrintLine(1, Chr(27) & "!" & Chr(14) & PrnStr(0) & PrnStr(1) & PrnStr(2))
                    PrnName = "----------------------------------------------"
                    PrintLine(1, PrnName)
                End With
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) & "i")

                Finally
                    ' Finally closes file 1 even when writing fails, so the batch file below can
                    ' reuse file number 1.
                    FileClose(1)
                End Try
                ' The batch file is written only if it does not exist yet. It types the report to
                ' Prn, so an existing file is kept as it is.
                If Dir$(SKCurDir & "\StkReport40.Bat") = "" Then
                    FileOpen(1, SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Passing False means Shell does not wait for the batch to finish, so "Print Over"
                ' appears while printing may still be running.
                Shell("""" & SKCurDir & "\StkReport40.Bat""", AppWinStyle.MinimizedFocus, False)
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sf As New SaveFileDialog
            Dim FileNme As String = ""
            sf.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves FileNme empty, which stops the export with the "InValid
            ' File" message.
            If sf.ShowDialog = DialogResult.OK Then
                FileNme = sf.FileName
            End If
            sf.Dispose()
            If Trim(FileNme) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells writes the fixed header rows as well, so the sheet keeps the
            ' column titles.
            Msf.SaveExcel(FileNme, "PlusReport", FileFlags.IncludeFixedCells)
            Dim oXL As Object
            ' The sheet is saved before Excel is checked for, so the file exists even when the
            ' message below says Excel is missing.
            oXL = StartExcel()
            If oXL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", _
                MsgBoxStyle.Critical)
                Exit Sub
            End If

            ' Excel is opened through late binding and made visible, and the workbook is left open
            ' for the user.
            oXL.Workbooks.Open(FileNme)
            oXL.Visible = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the found-data flag, sets EntMode back to 1 and empties the lot list,
            ' then hides FrameView and resets the form through CmdAdd_Click.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            FrameView.Visible = False
            CmdAdd_Click(CmdAdd, SKClick)
        End If
    End Sub
End Class
