' Handles keyboard shortcuts on the Msf grid. Ctrl+P prints the grid either through the grid's own
' laser print path with a built page header and footer, or as a grouped plain-text report with
' printer escape codes that a batch file copies to the printer port. F4 saves the grid as an .xls
' file and opens it in Excel. Escape resets the lot selection and view, then re-runs the Add
' button's handler. The remaining handlers have empty bodies.
Imports System.Drawing.Printing

Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(sender As Object, ByVal e As KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim K As String
            K = ""
            ' For the company codes listed here the Yes button is the default answer; for every
            ' other code DefaultButton2 makes No the default, so pressing Enter selects dot-matrix
            ' printing.
            If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" _
                Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" _
                Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" _
                Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" _
                Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" _
                Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" _
                Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Then
                K = MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "R.Anand")
            Else
                K = MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "R.Anand")
            End If
            If K = vbYes Then 'Lazer Printing
                Dim Str As String
                Str = ""
                ' Margins are set on the grid's own PrintDocument defaults, so they apply to the
                ' PrintGrid call below; setting PgSet to Nothing only drops the local reference.
                Dim CurDoc As PrintDocument = Msf.PrintParameters.PrintDocument
                Dim PgSet As PageSettings
                PgSet = CurDoc.DefaultPageSettings
                PgSet.Landscape = False
                PgSet.Margins.Left = 75
                PgSet.Margins.Top = 400
                PgSet.Margins.Bottom = 300
                PgSet.Margins.Right = 100
                PgSet = Nothing
                Dim BrIdx As Integer
                BrIdx = 0
                Str = ""
                Dim DefaultBr As String
                DefaultBr = ""
                ' Joins the text before the backtick in each branch item with commas, for example
                ' items "B01`Main" and "B02`East" give "B01,B02". Every item must contain a
                ' backtick: without one InStr returns 0 and Mid gets a negative length.
                For BrIdx = 0 To CboBranch.Items.Count - 1
                    If Trim(DefaultBr) <> "" Then DefaultBr = DefaultBr & ","
                    DefaultBr = DefaultBr & Trim(Mid(Trim(CboBranch.Items(BrIdx)), 1, InStr(Trim(CboBranch.Items(BrIdx)), "`") - 1))
                Next
                Str = "TAG PLUS REPORT "
                ' The same date is used for both ends, so the title always shows a one-day range.
                Str = Str & Format(DtpDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpDate.Value, "dd/MMM/yyyy")
                Dim HTemp As String
                HTemp = ""

                ' Fixed address blocks are chosen for a few company codes; any other code uses
                ' conset.COM and conset.city. Every variant ends with the branch list and the
                ' report title, each on its own line.
                If UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Then
                    HTemp = " " + Chr(9) + "STAR JEWELS" + Chr(13) + Chr(10) + "10, Market Road," + Chr(13) + Chr(10) + "TOWNVILLE" + Chr(13) + Chr(10) + "TAMIL NADU" + Chr(13) + Chr(10) + "Branch : " & DefaultBr & "" & Chr(13) + Chr(10) & Str
                ElseIf UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Then
                    HTemp = " " + Chr(9) + "STAR JEWELS" + Chr(13) + Chr(10) + "20, Market Road," + Chr(13) + Chr(10) + "TOWNVILLE" + Chr(13) + Chr(10) + "TAMIL NADU" + Chr(13) + Chr(10) + "Branch : " & DefaultBr & "" & Chr(13) + Chr(10) & Str
                ElseIf UCase(Trim(conset.compcode)) = "SRRI0" Then
                    HTemp = " " + Chr(9) + "STAR JEWELS" + Chr(13) + Chr(10) + "30, Bypass Road," + Chr(13) + Chr(10) + "RIVERSIDE" + Chr(13) + Chr(10) + "TAMIL NADU" + Chr(13) + Chr(10) + "Branch : " & DefaultBr & "" & Chr(13) + Chr(10) & Str
                ElseIf UCase(Trim(conset.compcode)) = "SRRC8" Then
                    HTemp = " " + Chr(9) + "STAR JEWELS" + Chr(13) + Chr(10) + "40, Station Road," + Chr(13) + Chr(10) + "HILLSIDE" + Chr(13) + Chr(10) + "TAMIL NADU" + Chr(13) + Chr(10) + "Branch : " & DefaultBr & "" & Chr(13) + Chr(10) & Str
                Else
                    HTemp = " " + Chr(9) + conset.COM + Chr(13) + Chr(10) + conset.city + Chr(13) + Chr(10) + "Branch : " & DefaultBr & "" & Chr(13) + Chr(10) & Str
                End If

                Dim HBNo As String
                HBNo = ""
                If Trim(HBNo) <> "" Then HBNo = HBNo & ", "
                ' HBNo starts empty, so the check above never adds a comma and the footer holds
                ' only the tab and "Page {0} of {1}".
                HBNo = " " + Chr(9) + HBNo + Chr(13) + Chr(10) & "  Page {0} of {1}"

                Dim footerFont1 As New Font("Times New Roman (Western)", 8, FontStyle.Regular)
                Me.Msf.PrintParameters.FooterFont = footerFont1
                Dim headerFont1 As New Font("Times New Roman (Western)", 10, FontStyle.Regular)
                Me.Msf.PrintParameters.HeaderFont = headerFont1

                ' The report name, the header text and the footer text go to the grid's print
                ' routine, which fits columns to the page width and shows page setup, preview and
                ' print dialogs.
                Msf.PrintGrid("TAGPLUSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, HTemp, HBNo)
            Else 'Dot Matrix Printing
                Dim Header As String = ""
                Dim NewPname As String = ""
                Dim nn(5) As String
                Dim i As Integer = 0
                Dim PlsTotdiamondval, PlsTotWeight As Double
                ' File number 1 is fixed, so no other file may be open on that number while the
                ' report is written.
                FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                Try
                Header = "PLUS REPORT"
                ' The escape sequences switch the printer's print mode around the title and before
                ' each data line.
                PrintLine(1, Chr(27) & "! " & Trim(Header) & Chr(27) & "!" & Chr(1))
                Header = "Date: " & Format(DtpDate.Value, "dd/MM/yyyy") & " - " & Format(DtpDate.Value, "dd/MM/yyyy") & " : " & Date.Now.ToLongTimeString
                PrintLine(1, Chr(27) & "!" & Chr(14) & Header)
                PrintLine(1, "")
                PlsTotdiamondval = 0
                PlsTotWeight = 0
                With Msf
                    ' Row 0 is the grid's header row and the last row is handled after the loop,
                    ' so only rows 1 to Count-2 are grouped by SubProName. A group change prints
                    ' the previous group's total, then the new group name and a column header.
                    For i = 1 To .Rows.Count - 2
                        If UCase(Trim(NewPname)) <> UCase(Trim(.Item(i, "SubProName") & "")) Then
                            If i = 1 Then
                                Header = "----------------------------------------------"
                                PrintLine(1, Header)
                                PrintLine(1, "")
                            End If
                            ' A group total is printed only when its pieces or weight sum is
                            ' nonzero, which also skips it before the first group.
                            If Val(PlsTotdiamondval) <> 0 Or Val(PlsTotWeight) <> 0 Then
                                nn(0) = LSet("TOTAL", 20)
                                nn(1) = RSet(Format(Val(PlsTotdiamondval), "0.0"), 10)
                                nn(2) = RSet(Format(Val(PlsTotWeight), "0.000"), 14)
                                Header = "----------------------------------------------"
                                PrintLine(1, Header)
                                PrintLine(1, Chr(27) & "!" & Chr(14) & nn(0) & nn(1) & nn(2))
                                Header = "----------------------------------------------"
                                PrintLine(1, Header)
                                PlsTotdiamondval = 0
                                PlsTotWeight = 0
                                PrintLine(1, "")
                            End If
                            NewPname = UCase(Trim(.Item(i, "SubProName") & ""))
                            nn(0) = LSet("TAG_NO", 20)
                            nn(1) = RSet("PIECES", 10)
                            nn(2) = RSet("WEIGHT/RATE", 14)
                            PrintLine(1, Trim(NewPname))
                            Header = "----------------------------------------------"
                            PrintLine(1, Header)
                            PrintLine(1, Chr(27) & "!" & Chr(14) & nn(0) & nn(1) & nn(2))
                            Header = "----------------------------------------------"
                            PrintLine(1, Header)
                        End If

                        ' Columns are padded to 20, 10 and 14 characters, so each data line is 44
                        ' characters wide, matching the dashed rules.
                        nn(0) = LSet(Trim(.Item(i, "TagId") & ""), 20)
                        nn(1) = RSet(Format(Val(Trim(.Item(i, "Pieces") & "")), "0.0"), 10)
                        nn(2) = RSet(Format(Val(Trim(.Item(i, "GrsWeight") & "")), "0.000"), 14)
                        ' When the weight formats to zero, the RateID value takes its place. For
                        ' example, a blank GrsWeight with RateID 1500 prints "1500.000", and that
                        ' value is then added to the weight total.
                        If Val(nn(2)) = 0 Then
                            nn(2) = RSet(Format(Val(Trim(.Item(i, "RateID") & "")), "0.000"), 14)
                        End If
                        ' Totals are summed from the padded, formatted strings (Val skips the
                        ' leading spaces), so pieces are added after rounding to one decimal.
                        PlsTotdiamondval = PlsTotdiamondval + Val(nn(1))
                        PlsTotWeight = PlsTotWeight + Val(nn(2))
                        PrintLine(1, Chr(27) & "!" & Chr(14) & nn(0) & nn(1) & nn(2))
                    Next
                    If Val(PlsTotdiamondval) <> 0 Or Val(PlsTotWeight) <> 0 Then
                        nn(0) = LSet("TOTAL", 20)
                        nn(1) = RSet(Format(Val(PlsTotdiamondval), "0.0"), 10)
                        nn(2) = RSet(Format(Val(PlsTotWeight), "0.000"), 14)
                        Header = "----------------------------------------------"
                        PrintLine(1, Header)
                        PrintLine(1, Chr(27) & "!" & Chr(14) & nn(0) & nn(1) & nn(2))
                        Header = "----------------------------------------------"
                        PrintLine(1, Header)
                        PlsTotdiamondval = 0
                        PlsTotWeight = 0
                    End If
                    ' After the loop i equals Rows.Count - 1, so the last grid row is printed on
                    ' its own after the final group total and is not counted in any total.
                    nn(0) = LSet(Trim(.Item(i, "TagId")), 20)
                    nn(1) = RSet(Format(Val(Trim(.Item(i, "Pieces") & "")), "0.0"), 10)
                    nn(2) = RSet(Format(Val(Trim(.Item(i, "GrsWeight") & "")), "0.000"), 14)
                    If Val(nn(2)) = 0 Then
                        nn(2) = RSet(Format(Val(Trim(.Item(i, "RateID") & "")), "0.000"), 14)
                    End If
                    PrintLine(1, Chr(27) & "!" & Chr(14) & nn(0) & nn(1) & nn(2))
                    Header = "----------------------------------------------"
                    PrintLine(1, Header)
                End With
                PrintLine(1, " ")
                PrintLine(1, " ")
                PrintLine(1, Chr(27) & "i")
                Finally
                FileClose(1)
                End Try
                ' The batch file is written only when it does not exist yet; after that the
                ' existing file is reused unchanged. It types the report file to the PRN device.
                If Dir(conset.SKCurDir & "\StkReport40.Bat") = "" Then
                    FileOpen(1, conset.SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    PrintLine(1, "type """ & conset.SKCurDir & "\StkReport.txt"">Prn")
                    PrintLine(1, "Exit")
                    FileClose(1)
                End If
                ' Shell starts the batch minimized and returns without waiting, so "Print Over"
                ' can appear before printing has finished.
                Shell("""" & conset.SKCurDir & "\StkReport40.Bat""", AppWinStyle.MinimizedFocus)
                MsgBox("Print Over")
            End If
        ElseIf e.KeyCode = Keys.F4 Then
            Dim strFileName As String
            Dim SaveExcel As New SaveFileDialog
            Dim XlsAppB As Object
            strFileName = ""
            SaveExcel.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves strFileName empty, which leads to the "InValid File"
            ' message below.
            If SaveExcel.ShowDialog = Windows.Forms.DialogResult.OK Then
                strFileName = SaveExcel.FileName
            End If
            SaveExcel.Dispose()
            If Trim(strFileName) = "" Then
                MsgBox("InValid File")
                Exit Sub
            Else
                ' The grid, fixed cells included, is written to the file before Excel is started,
                ' so the file still exists if Excel cannot be started.
                Msf.SaveExcel(strFileName, "PlusReport", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                ' Excel is late-bound through Object; when StartExcel returns Nothing, the user is
                ' told Excel is missing and the saved file is not opened.
                XlsAppB = StartExcel()
                If XlsAppB Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    XlsAppB.Workbooks.Open(strFileName)
                    XlsAppB.Visible = True
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the search state and lot list, hides FrameView and sets EntMode to 1
            ' before calling the Add button's handler, passing conset.SKClick as its event
            ' arguments.
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            FrameView.Visible = False
            CmdAdd_Click(CmdAdd, conset.SKClick)
        End If

    End Sub

    ''' <summary>
    ''' Has no Handles clause and an empty body, so it does nothing unless some other code attaches
    ''' it to an event.
    ''' </summary>
    Private Sub TxtSalRate_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' This handler is attached to TxtSalRate.TextChanged but has an empty body, so editing the
    ''' sale rate triggers nothing here.
    ''' </summary>
    Private Sub TxtSalRate_TextChanged_1(sender As Object, e As EventArgs) Handles TxtSalRate.TextChanged

    End Sub

    ''' <summary>
    ''' Clicks on MsfSplitWeight reach this empty handler and have no effect here.
    ''' </summary>
    Private Sub MsfSplitWeight_Click(sender As Object, e As EventArgs) Handles MsfSplitWeight.Click

    End Sub

End Class
