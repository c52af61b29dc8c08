' Handles key presses on the Msf grid. Ctrl+P asks whether to laser print. Yes prints the grid
' through its own print routine with a header chosen by company code; No writes a plain-text
' report grouped by the SubProName column, with group totals and printer control codes, then sends
' it to the printer through a batch file. F4 saves the grid as an .xls file and opens it in Excel.
' Escape resets the lot and view state and then calls lblnew_Click. The conset object supplies the
' company code, name, city and working folder used on these paths.
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmTagInternalTransfer
    Inherits Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim CurPrint As Integer
        ' CurPrint is 1 only for Ctrl+P; the If below treats any nonzero Integer as True.
        CurPrint = IIf(e.KeyCode = Keys.P And e.Modifiers = Keys.Control, 1, 0)
        If CurPrint Then
            Dim LazerPrint As String
            LazerPrint = ""
            ' The company-code list only picks the default button: listed codes get Yes as the
            ' default, all others get No as the default through vbDefaultButton2.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                LazerPrint = MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo, "A.Sample")
            Else
                LazerPrint = MsgBox("Do You Want Lazer Print", vbQuestion + vbYesNo + vbDefaultButton2, "A.Sample")
            End If
            ' Any answer other than Yes, including closing the box, takes the text-file path
            ' below.
            If LazerPrint = vbYes Then
                Dim Cnt As Integer
                Dim SR As String
                Dim s As PrintDocument
                Dim ps As PageSettings
                SR = ""
                Dim Fontbol As Font
                Dim FontHead As Font
                ' These settings are changed on the grid's own PrintDocument, so they persist for
                ' later prints; setting ps to Nothing afterwards only drops the local reference.
                ' PageSettings margins are in hundredths of an inch, so the top margin of 400 is
                ' four inches.
                s = Msf.PrintParameters.PrintDocument
                ps = s.DefaultPageSettings
                ps.Landscape = False
                ps.Margins.Left = 75
                ps.Margins.Top = 400
                ps.Margins.Bottom = 300
                ps.Margins.Right = 100
                ps = Nothing
                Cnt = 0
                SR = ""
                Dim Branch As String
                Branch = ""
                ' Every item in CboBranch is used, not only the selected one. Each item must
                ' contain a backtick, and only the text before it is kept, so "01`North" gives
                ' "01". The items are joined with commas.
                For Cnt = 0 To CboBranch.Items.Count - 1
                    If Not Trim(Branch) = "" Then Branch += ","
                    Branch += Trim(Mid(Trim(CboBranch.Items.Item(Cnt)), 1, InStr(Trim(CboBranch.Items.Item(Cnt)), "`") - 1))
                Next
                SR = "TAG PLUS REPORT "
                ' Both ends of the range come from DtpDate, so the title shows the same day twice,
                ' for example "TAG PLUS REPORT 05/Mar/2020 - 05/Mar/2020".
                SR = SR & Format(DtpDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpDate.Value, "dd/MMM/yyyy")
                Dim strHead1 As String
                strHead1 = ""
                ' A few company codes get a fixed address block. All other codes build the header
                ' from conset.COM and conset.city. Every variant ends with the branch list and the
                ' report title.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    strHead1 = " " & vbTab & "SAMPLE JEWELLERY" & vbCrLf & "12, Market Street," & vbCrLf & "SAMPLE CITY" & vbCrLf & "TAMIL NADU" & vbCrLf & "Branch : " & Branch & vbCrLf & SR
                ElseIf UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then
                    strHead1 = " " & vbTab & "SAMPLE JEWELLERY" & vbCrLf & "24/36, Market Street," & vbCrLf & "SAMPLE CITY" & vbCrLf & "TAMIL NADU" & vbCrLf & "Branch : " & Branch & vbCrLf & SR
                ElseIf UCase(Trim(conset.compcode)) = "SRRI0" Then
                    strHead1 = " " & vbTab & "SAMPLE JEWELLERY" & vbCrLf & "5/100, Ring Road," & vbCrLf & "SAMPLE TOWN" & vbCrLf & "TAMIL NADU" & vbCrLf & "Branch : " & Branch & vbCrLf & SR
                ElseIf UCase(Trim(conset.compcode)) = "SRRC8" Then
                    strHead1 = " " & vbTab & "SAMPLE JEWELLERY" & vbCrLf & "Near Bus Stand, Station Road," & vbCrLf & "EXAMPLE TOWN" & vbCrLf & "TAMIL NADU" & vbCrLf & "Branch : " & Branch & vbCrLf & SR
                Else
                    strHead1 = " " & vbTab & conset.COM & vbCrLf & conset.city & vbCrLf & "Branch : " & Branch & vbCrLf & SR
                End If
                Dim strHead2 As String
                strHead2 = ""
                If Not Trim(strHead2) = "" Then strHead2 += ", "
                ' strHead2 is always empty before this line, so the footer holds only the page
                ' text; PrintGrid fills {0} with the page number and {1} with the page count.
                strHead2 = " " & vbTab & strHead2 & vbCrLf & "  Page {0} of {1}"
                Fontbol = New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                Msf.PrintParameters.FooterFont = Fontbol
                FontHead = New Font("Times New Roman (Western)", 10, FontStyle.Regular)
                Msf.PrintParameters.HeaderFont = FontHead
                ' The flags fit the grid to the page width and show the page setup, print and
                ' preview dialogs before anything is printed.
                Msf.PrintGrid("TAGPLUSREPORT", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPageSetupDialog, strHead1, strHead2)
            Else
                ' The text path writes the report line by line to file number 1. Lines start with
                ' ESC (Chr(27)) control sequences for the printer.
                Dim SalesReportText As String
                Dim I As Integer

                SalesReportText = ""
                Dim OldItem As String
                OldItem = ""
                Dim Arr(5) As String
                I = 0
                ' The Finally block closes file number 1 even if writing fails, so the batch step
                ' below can reopen that number.
                FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                Try
                SalesReportText = "PLUS REPORT"
                PrintLine(1, Chr(27) & "!" & " " & Trim(SalesReportText) & Chr(27) & "!" & Chr(1))
                SalesReportText = "Date: " & Format(DtpDate.Value, "dd/MM/yyyy") & " - " & Format(DtpDate.Value, "dd/MM/yyyy") & " : " & Date.Now.ToLongTimeString
                PrintLine(1, Chr(27) & "!" & Chr(14) & SalesReportText)
                PrintLine(1, "")
                Dim GrsTotal As Double
                Dim NTTotal As Double
                GrsTotal = 0
                NTTotal = 0
                With Msf
                    ' Row 0 is skipped, and so is the last row, which is printed after the totals.
                    ' A new group starts whenever the trimmed, upper-cased SubProName differs from
                    ' the previous row's. Rows with the same name that are not next to each other
                    ' form separate groups.
                    For I = 1 To .Rows.Count - 2
                        If Not UCase(Trim(OldItem)) = UCase(Trim(.Item(I, "SubProName") & "")) Then
                            If I = 1 Then
                                SalesReportText = "----------------------------------------------"
                                PrintLine(1, SalesReportText)
                                PrintLine(1, "")
                            End If
                            ' The previous group's total is printed only when its pieces or weight
                            ' sum is nonzero. The sums are reset afterwards, so each group starts
                            ' from zero.
                            If Not Val(GrsTotal) = 0 Or Not Val(NTTotal) = 0 Then
                                Arr(0) = LSet("TOTAL", 20)
                                Arr(1) = RSet(Format(Val(GrsTotal), "0.0"), 10)
                                Arr(2) = RSet(Format(Val(NTTotal), "0.000"), 14)
                                SalesReportText = "----------------------------------------------"
                                PrintLine(1, SalesReportText)
                                PrintLine(1, Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                                SalesReportText = "----------------------------------------------"
                                PrintLine(1, SalesReportText)
                                GrsTotal = 0 : NTTotal = 0
                                PrintLine(1, "")
                            End If
                            OldItem = UCase(Trim(.Item(I, "SubProName") & ""))
                            Arr(0) = LSet("TAG_NO", 20)
                            Arr(1) = RSet("PIECES", 10)
                            Arr(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, Trim(OldItem))
                            SalesReportText = "----------------------------------------------"
                            PrintLine(1, SalesReportText)
                            PrintLine(1, Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                            SalesReportText = "----------------------------------------------"
                            PrintLine(1, SalesReportText)
                        End If
                        ' The columns are 20, 10 and 14 characters wide (44 in all), under
                        ' 46-character dash rules. The totals are built from these formatted
                        ' strings; Val ignores the padding, so a Pieces value of "2" adds 2.0 and
                        ' a GrsWeight of "12.3456" adds the rounded 12.346.
                        Arr(0) = LSet(Trim(.Item(I, "TagId") & ""), 20)
                        Arr(1) = RSet(Format(Val(Trim(.Item(I, "Pieces") & "")), "0.0"), 10)
                        Arr(2) = RSet(Format(Val(Trim(.Item(I, "GrsWeight") & "")), "0.000"), 14)
                        ' When the weight formats to zero, the RateID value is shown in its place,
                        ' and that value is what NTTotal then adds.
                        If Val(Arr(2)) = 0 Then Arr(2) = RSet(Format(Val(Trim(.Item(I, "RateID") & "")), "0.000"), 14)
                        GrsTotal += Val(Arr(1))
                        NTTotal += Val(Arr(2))
                        PrintLine(1, Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                    Next
                    ' Prints the total of the last group, which the loop never reaches a change of
                    ' item for.
                    If Not Val(GrsTotal) = 0 Or Not Val(NTTotal) = 0 Then
                        Arr(0) = LSet("TOTAL", 20)
                        Arr(1) = RSet(Format(Val(GrsTotal), "0.0"), 10)
                        Arr(2) = RSet(Format(Val(NTTotal), "0.000"), 14)
                        SalesReportText = "----------------------------------------------"
                        PrintLine(1, SalesReportText)
                        PrintLine(1, Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                        SalesReportText = "----------------------------------------------"
                        PrintLine(1, SalesReportText)
                        GrsTotal = 0 : NTTotal = 0
                    End If
                    If .Rows.Count > 1 Then
                    Arr(0) = LSet(Trim(.Item(I, "TagId")), 20)
                    Arr(1) = RSet(Format(Val(Trim(.Item(I, "Pieces") & "")), "0.0"), 10)
                    Arr(2) = RSet(Format(Val(Trim(.Item(I, "GrsWeight") & "")), "0.000"), 14)
                    If Val(Arr(2)) = 0 Then Arr(2) = RSet(Format(Val(Trim(.Item(I, "RateID") & "")), "0.000"), 14)
                    PrintLine(1, Chr(27) & "!" & Chr(14) & Arr(0) & Arr(1) & Arr(2))
                    SalesReportText = "----------------------------------------------"
                    PrintLine(1, SalesReportText)
                    End If
                End With
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) & "i")
                Finally
                    FileClose(1)
                End Try
                ' The batch file is created only if it does not exist yet. It copies the report to
                ' the Prn device and exits, so an existing file is reused as it is.
                If Dir(conset.SKCurDir & "\StkReport40.Bat", vbNormal) = "" Then
                    FileOpen(1, conset.SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "type """ & conset.SKCurDir & "\StkReport.txt""" & ">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell returns without waiting for the batch to finish, so "Print Over" can
                ' appear before printing is done.
                Shell("""" & conset.SKCurDir & "\StkReport40.Bat""")
                MsgBox("Print Over")
            End If
        Else
            If e.KeyCode = Keys.F4 Then
                Dim FDia As New SaveFileDialog
                Dim XLFilename As String = ""
                ' Canceling the dialog leaves XLFilename empty, which the check below rejects
                ' before anything is saved.
                FDia.Filter = "(*.xls)|*.xls"
                If (FDia.ShowDialog() = DialogResult.OK) Then
                    XLFilename = FDia.FileName 'full path where you want the file to be saved.
                    FDia.Dispose()
                End If
                If Trim(XLFilename) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                ' IncludeFixedCells writes the grid's fixed rows and columns as well, so the
                ' column headings appear in the sheet.
                Msf.SaveExcel(XLFilename, "PlusReport", FileFlags.IncludeFixedCells)

                Dim XLApp As Object

                ' StartExcel returns Nothing when Excel cannot be started; otherwise the result is
                ' driven through late binding as an Object.
                XLApp = StartExcel()
                If XLApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                'launch excel and load the doc (XLFilename) created above
                XLApp.Workbooks.Open(XLFilename)
                ' The workbook saved above is opened, and Excel is shown so the user can work with
                ' it.
                XLApp.Visible = True
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape clears the found-data flag, sets EntMode to 1, empties the lot combo and
                ' hides FrameView. It then runs lblnew_Click with conset.SKClick as its event
                ' arguments.
                DataFind = False
                EntMode = 1
                CboLot.Items.Clear()
                CboLot.Text = ""
                FrameView.Visible = False
                lblnew_Click(lblnew, conset.SKClick)
            End If
        End If
    End Sub
End Class
