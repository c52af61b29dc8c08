' Handles key presses on the outstanding-transfers grid and does a different job for each key. D
' writes a one-receipt slip file and can print it. F4 exports the grid to an Excel workbook.
' Ctrl+P prints the list, either through the FlexGrid print dialogs or as a fixed-width text
' report sent to the printer through a batch file. Escape hides the view frame, F6 changes a
' receipt's date, Delete marks a receipt deleted, and E loads the selected row into the entry
' controls for editing. The D, F6, Delete and E branches act on DataView.CurrentRow, and the
' export and laser-print paths first copy DataView's column widths and visibility onto the mirror
' grid MsfView. F6 and Delete follow the same sequence: check the user and the SK20 right, refuse
' receipts whose Collection row has bckup 'Y', require a reason, update Collection and then
' OutStanding, and refresh the view only if both updates report success.
Imports System.IO
Imports System.Data.SqlClient
Partial Public Class FrmOutStandingsTransfer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one branch runs per key press, because the keys are tested in an ElseIf chain. A branch
    ''' that finds bad input ends the handler with Exit Sub, so nothing after that point in the
    ''' branch runs.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' SSQL is reused for several jobs: SQL text, the print title for the laser report, and the
        ' dashed rule lines in the text report.
        Dim SSQL As String = ""
        If e.KeyCode = Keys.D Then
            With DataView
                ' The slip file is overwritten on each D press. Every label is padded to 12
                ' characters, so the colons line up at column 13: "RefNo" is 5 characters plus 7
                ' spaces, and "YearControl" is 11 characters plus 1 space.
                FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                ' Val turns the cell into a number, and an empty or non-numeric cell gives 0.
                PrintLine(1, "RefNo" & Space(7) & ":" & Val(.Item("RefNo", .CurrentRow.Index).Value))
                PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(.Item("REcIssNo", .CurrentRow.Index).Value))
                ' The bill type is always written as the fixed letter I, whatever the row holds.
                PrintLine(1, "BillType" & Space(4) & ":" & "I")
                PrintLine(1, "YearControl" & Space(1) & ":" & Trim(.Item("YearControl", .CurrentRow.Index).Value))
                ' RDate is written with the same dd/MMM/yyyy pattern that the SQL in the F6 and
                ' Delete branches uses.
                PrintLine(1, "BillDate" & Space(4) & ":" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy"))
                ' The file is closed before the dialog opens, so its contents are complete on disk
                ' before RecPrint can run.
                FileClose(1)
                ' FrmMsgBox reads its text, title and mode from these shared Msg variables and
                ' writes the user's answer back into MsgReturn. Presetting MsgReturn to "No" means
                ' that closing the dialog without an answer does not print.
                MsgReturn = "No"
                MsgMessage = "Do You Want Print ?"
                MsgTitle = "M.Ravindran"
                MsgShow = "2"
                MsgFocus = "1"
                FrmMsgBox.ShowDialog()
                ' RecPrint runs only when the dialog set MsgReturn to exactly "Yes".
                If MsgReturn = "Yes" Then RecPrint()
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 exports the grid: MsfView is brought into line with DataView, saved as .xls, then
            ' opened in Excel.
            Dim SaveFile As New SaveFileDialog
            Dim xlsfile As String = "", I As Integer
            Dim File2Create As Object
            With DataView
                ' This loop copies width and visibility by column index, so MsfView must have at
                ' least as many columns as DataView, in the same order.
                For I = 0 To .ColumnCount - 1
                    MsfView.Cols(I).Width = .Columns(I).Width
                    MsfView.Cols(I).Visible = .Columns(I).Visible
                Next
            End With
            ' The filter offers only .xls, which matches the format SaveExcel writes below.
            SaveFile.Filter = "(*.xls)|*.xls"
            If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                xlsfile = SaveFile.FileName
            End If
            ' The dialog is disposed once its FileName has been read into xlsfile.
            SaveFile.Dispose()
            ' If the user cancels, xlsfile stays empty, so the export stops here and nothing is
            ' written.
            If Trim(xlsfile) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If
            ' IncludeFixedCells puts the grid's fixed header cells into the sheet as well as the
            ' data cells.
            MsfView.SaveExcel(xlsfile, "OutStandingsTransfer", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' StartExcel returns a late-bound Excel object. Nothing is taken to mean Excel cannot
            ' be started, but the .xls file has already been saved at this point.
            File2Create = StartExcel()
            If File2Create Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' Workbooks.Open and Visible are late-bound calls, so errors in them show up only at
            ' run time.
            File2Create.Workbooks.Open(xlsfile)
            File2Create.Visible = True
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' The first question asks whether to print at all. The second, which defaults to No,
            ' chooses between the FlexGrid laser print and the text report.
            If MsgBox("Do You Want Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "M.Ravindran") = MsgBoxResult.Yes Then
                If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "M.Ravindran") = MsgBoxResult.Yes Then

                    ' The laser path syncs MsfView column by column the same way as the F4 export.
                    Dim I As Integer
                    With DataView
                        For I = 0 To .ColumnCount - 1
                            MsfView.Cols(I).Width = .Columns(I).Width
                            MsfView.Cols(I).Visible = .Columns(I).Visible
                        Next
                    End With
                    ' The title shows the From and To dates picked in DtpView and DtpViewTo, for
                    ' example "OUTSTANDING RECEIPTS  DATE : 01/Apr/2023 - 30/Apr/2023".
                    SSQL = "OUTSTANDING RECEIPTS  DATE : " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                    Dim pd As Printing.PrintDocument
                    ' The page orientation is set on the grid's own PrintDocument, so PrintGrid
                    ' uses portrait unless the user changes it in page setup.
                    pd = MsfView.PrintParameters.PrintDocument
                    With pd.DefaultPageSettings
                        .Landscape = False
                    End With
                    ' The flags are added together to combine actual-size printing with the
                    ' preview, page-setup and print dialogs. The grid fills {0} and {1} in the
                    ' footer with the current page and the page count.
                    MsfView.PrintGrid("OutStandingsTransferREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ActualSize + C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog + C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, SSQL, " " & vbTab & "Page {0} of {1}")
                Else
                    With DataView
                        ' The text report overwrites SupSales.txt. The file is sent to the printer
                        ' later by the batch file.
                        FileOpen(1, SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        ' Each page starts with these printer escape sequences, then the company
                        ' name COM, then an address line built from add1, add2, area and city.
                        PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                        PrintLine(1, Chr(27) & Chr(14) & COM)
                        PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                        ' Page numbering starts at 1 for the first page and goes up by one at each
                        ' page break.
                        Dim PageNo As Long = 0
                        PageNo = PageNo + 1
                        Dim TitleStr As String = "OUTSTANDING RECEIPTS DATE : " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                        ' LSet pads the title to exactly 60 characters, or cuts it to 60. With the
                        ' 20-character page label the line comes to 80 characters after the
                        ' control prefix.
                        TitleStr = LSet(TitleStr, 60)
                        PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                        ' CountLine counts lines on the current page. Whenever it goes over 56,
                        ' the heading block is printed again on a new page.
                        Dim CountLine As Integer = 0
                        ' Index 0 holds the Amount total and index 1 the total of Amounts minus
                        ' Amount. Total is reset for each Remark1 group, and GTotal runs over the
                        ' whole report.
                        Dim Total(2) As Double
                        Dim GTotal(2) As Double
                        Dim TotalCount As Integer = 0
                        Dim GTotalCount As Integer = 0
                        ' The seed differs from the first row's Remark1 unless that text is
                        ' literally the same, so the first row normally opens a group heading
                        ' without printing a subtotal first.
                        Dim PreColName As String = "x.2235"
                        Dim PrintStr As String
                        ' Only the listed company codes get the layout that groups rows by Remark1
                        ' with subtotals. Every other code gets the flat 80-column list in the
                        ' Else branch.
                        If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
                            SSQL = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & SSQL)
                            CountLine = CountLine + 1
                            ' The column widths are 5, 10, 27, 7, 12, 5 and 22 characters, with
                            ' single spaces between them, plus 2 for the F column. That makes 96
                            ' characters, and every data and total line in this layout uses the
                            ' same widths.
                            PrintStr = LSet("S.No", 5)
                            PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                            PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                            PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                            PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                            PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                            PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                            PrintStr = PrintStr & RSet("F", 2)
                            PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                            SSQL = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & SSQL)
                            Total(0) = 0
                            Total(1) = 0
                            GTotal(0) = 0
                            GTotal(1) = 0
                            ' The loop stops at Rows.Count - 3, so the last two grid rows are not
                            ' printed in this layout. With fewer than three rows the body never
                            ' runs and only the headings are written.
                            For RowCount As Integer = 0 To .Rows.Count - 3
                                ' Page-break block: close the page with a rule, send a form feed
                                ' (Chr(12)), print the company, address and title lines again with
                                ' the next page number, then print the column header again. The
                                ' same block is repeated before each later total line.
                                If CountLine > 56 Then
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                    PrintStr = LSet("S.No", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                    PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                    PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                    PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                    PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                    PrintStr = PrintStr & RSet("F", 2)
                                    PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                ' Remark1 is compared after trimming and converting to upper case,
                                ' so "cash " and "CASH" count as the same group. A change closes
                                ' the previous group with its subtotal, provided it had any rows.
                                If UCase(Trim(PreColName)) <> UCase(Trim(.Item("Remark1", RowCount).Value & "")) Then
                                    If TotalCount > 0 Then
                                        CountLine = CountLine + 1
                                        SSQL = "------------------------------------------------------------------------------------------------"
                                        PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                        ' The subtotal line puts the group's row count in the S.No
                                        ' column. The totals are left blank when they are zero.
                                        ' For example, Total(0) = 1250.5 prints as "1250.50",
                                        ' right-aligned in 12 characters.
                                        PrintStr = LSet(CStr(TotalCount), 5)
                                        PrintStr = PrintStr & Space(1) & LSet("", 10)
                                        PrintStr = PrintStr & Space(1) & LSet("TOTAL", 27)
                                        PrintStr = PrintStr & Space(1) & RSet("", 7)
                                        PrintStr = PrintStr & Space(1) & RSet(IIf(Val(Total(0)) = 0, "", Format(Val(Total(0)), "0.00")), 12)
                                        ' The difference total uses the format "0", so it prints
                                        ' with no decimals. For example, 12.6 prints as "13".
                                        PrintStr = PrintStr & Space(1) & RSet(IIf(Val(Total(1)) = 0, "", Format(Val(Total(1)), "0")), 5)
                                        PrintStr = PrintStr & Space(1) & LSet("", 22)
                                        PrintStr = PrintStr & RSet("", 2)
                                        CountLine = CountLine + 1
                                        PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                        CountLine = CountLine + 1
                                        SSQL = "------------------------------------------------------------------------------------------------"
                                        PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                        ' The group counters are cleared after the subtotal, so
                                        ' the next group's serial numbers start again at 1.
                                        TotalCount = 0
                                        Total(0) = 0
                                        Total(1) = 0
                                        ' The stored group key is already trimmed and in upper
                                        ' case, and the comparison above normalises the next row's
                                        ' value the same way.
                                        PreColName = UCase(Trim(.Item("Remark1", RowCount).Value & ""))
                                        CountLine = CountLine + 1
                                        ' The group heading is printed between two escape
                                        ' sequences and without the usual leading control code.
                                        PrintLine(1, Chr(27) & Chr(71) & PreColName & Chr(27) & Chr(72))
                                    Else
                                        PreColName = UCase(Trim(.Item("Remark1", RowCount).Value & ""))
                                        CountLine = CountLine + 1
                                        PrintLine(1, Chr(27) & Chr(71) & PreColName & Chr(27) & Chr(72))
                                    End If
                                End If
                                ' TotalCount is both the serial number within the group and the
                                ' group's row count. GTotalCount counts every printed row for the
                                ' grand total.
                                TotalCount = TotalCount + 1
                                GTotalCount = GTotalCount + 1
                                PrintStr = LSet(CStr(TotalCount), 5)
                                PrintStr = PrintStr & Space(1) & LSet(Trim(.Item("RecDate", RowCount).Value & ""), 10)
                                PrintStr = PrintStr & Space(1) & LSet(Trim(.Item("CusName", RowCount).Value & ""), 27)
                                PrintStr = PrintStr & Space(1) & RSet(Trim(.Item("InvoiceNo", RowCount).Value & ""), 7)
                                ' The amount is printed exactly as the cell text, while the totals
                                ' add its Val value, so an empty cell prints blank and adds 0.
                                PrintStr = PrintStr & Space(1) & RSet(Trim(.Item("Amount", RowCount).Value & ""), 12)
                                Total(0) = Val(Total(0)) + Val(Trim(.Item("Amount", RowCount).Value & ""))
                                GTotal(0) = Val(GTotal(0)) + Val(Trim(.Item("Amount", RowCount).Value & ""))
                                ' The +/- column shows Amounts minus Amount, or a blank when they
                                ' are equal. For example, Amounts 1000 and Amount 950 print "50".
                                ' RSet keeps only the leftmost 5 characters of a longer result.
                                PrintStr = PrintStr & Space(1) & RSet(IIf(Val(Trim(.Item("Amounts", RowCount).Value & "")) - Val(Trim(.Item("Amount", RowCount).Value & "")) = 0, "", Val(Trim(.Item("Amounts", RowCount).Value & "")) - Val(Trim(.Item("Amount", RowCount).Value & ""))), 5)
                                Total(1) = Val(Total(1)) + Val(Trim(.Item("Amounts", RowCount).Value & "")) - Val(Trim(.Item("Amount", RowCount).Value & ""))
                                GTotal(1) = Val(GTotal(1)) + Val(Trim(.Item("Amounts", RowCount).Value & "")) - Val(Trim(.Item("Amount", RowCount).Value & ""))
                                PrintStr = PrintStr & Space(1) & LSet(Trim(.Item("Remarks", RowCount).Value & ""), 22)
                                ' The F column shows C when the row has no cheque number and Q
                                ' when it has one.
                                If Trim(.Item("ChqNo", RowCount).Value & "") = "" Then
                                    PrintStr = PrintStr & RSet("C", 2)
                                Else
                                    PrintStr = PrintStr & RSet("Q", 2)
                                End If
                                CountLine = CountLine + 1
                                PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                            Next
                            ' After the last row the page may already be over 56 lines, so the
                            ' page break is checked before the final subtotal is printed.
                            If CountLine > 56 Then
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                PrintLine(1, Chr(27) & Chr(14) & COM)
                                PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                CountLine = 0
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                CountLine = CountLine + 1
                                PrintStr = LSet("S.No", 5)
                                PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                PrintStr = PrintStr & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                CountLine = CountLine + 1
                            End If
                            ' The loop prints a subtotal only when a new group begins, so the last
                            ' group's subtotal is printed here.
                            If TotalCount > 0 Then
                                CountLine = CountLine + 1
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                If CountLine > 56 Then
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                    PrintStr = LSet("S.No", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                    PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                    PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                    PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                    PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                    PrintStr = PrintStr & RSet("F", 2)
                                    PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                ' This builds the same subtotal line as inside the loop, using the
                                ' totals of the last group.
                                PrintStr = LSet(CStr(TotalCount), 5)
                                PrintStr = PrintStr & Space(1) & LSet("", 10)
                                PrintStr = PrintStr & Space(1) & LSet("TOTAL", 27)
                                PrintStr = PrintStr & Space(1) & RSet("", 7)
                                PrintStr = PrintStr & Space(1) & RSet(IIf(Val(Total(0)) = 0, "", Format(Val(Total(0)), "0.00")), 12)
                                PrintStr = PrintStr & Space(1) & RSet(IIf(Val(Total(1)) = 0, "", Format(Val(Total(1)), "0")), 5)
                                PrintStr = PrintStr & Space(1) & LSet("", 22)
                                PrintStr = PrintStr & RSet("", 2)
                                CountLine = CountLine + 1
                                PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                If CountLine > 56 Then
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                    PrintStr = LSet("S.No", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                    PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                    PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                    PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                    PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                    PrintStr = PrintStr & RSet("F", 2)
                                    PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                TotalCount = 0
                                Total(0) = 0
                                Total(1) = 0
                            End If
                            ' The grand total block is printed only when at least one row was
                            ' printed.
                            If GTotalCount > 0 Then
                                If CountLine > 56 Then
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                    PrintStr = LSet("S.No", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                    PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                    PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                    PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                    PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                    PrintStr = PrintStr & RSet("F", 2)
                                    PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                CountLine = CountLine + 1
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                ' The grand total line uses the subtotal layout, with the overall
                                ' row count and "GRAND TOTAL" in the Name column.
                                PrintStr = LSet(CStr(GTotalCount), 5)
                                PrintStr = PrintStr & Space(1) & LSet("", 10)
                                PrintStr = PrintStr & Space(1) & LSet("GRAND TOTAL", 27)
                                PrintStr = PrintStr & Space(1) & RSet("", 7)
                                PrintStr = PrintStr & Space(1) & RSet(IIf(Val(GTotal(0)) = 0, "", Format(Val(GTotal(0)), "0.00")), 12)
                                PrintStr = PrintStr & Space(1) & RSet(IIf(Val(GTotal(1)) = 0, "", Format(Val(GTotal(1)), "0")), 5)
                                PrintStr = PrintStr & Space(1) & LSet("", 22)
                                PrintStr = PrintStr & RSet("", 2)
                                ' The grand total text is kept in GTotalStr because the page-break
                                ' block below overwrites PrintStr with the column header.
                                Dim GTotalStr As String = PrintStr
                                If CountLine > 56 Then
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                    PrintStr = LSet("S.No", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Date", 10)
                                    PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                                    PrintStr = PrintStr & Space(1) & RSet("BillNo", 7)
                                    PrintStr = PrintStr & Space(1) & RSet("Amount", 12)
                                    PrintStr = PrintStr & Space(1) & RSet("+/-", 5)
                                    PrintStr = PrintStr & Space(1) & LSet("Remarks", 22)
                                    PrintStr = PrintStr & RSet("F", 2)
                                    PrintLine(1, Chr(27) & Chr(18) & PrintStr)
                                    SSQL = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                CountLine = CountLine + 1
                                PrintLine(1, Chr(27) & Chr(18) & GTotalStr)
                                ' The grand counters are cleared after printing.
                                GTotalCount = 0
                                GTotal(0) = 0
                                GTotal(1) = 0
                                CountLine = CountLine + 1
                                SSQL = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & SSQL)
                            End If
                        Else
                            ' The flat layout has no grouping and no totals. Its header is
                            ' 5+10+1+27+1+6+1+10+1+10+6+2 = 80 characters, with no space between
                            ' S.No and Date.
                            PrintLine(1, "--------------------------------------------------------------------------------")
                            PrintLine(1, Chr(27) & Chr(18) & SSQL)
                            CountLine = CountLine + 1
                            PrintStr = LSet("S.No", 5)
                            PrintStr = PrintStr & LSet("Date", 10)
                            PrintStr = PrintStr & Space(1) & LSet("Name", 27)
                            PrintStr = PrintStr & Space(1) & RSet("BillNo", 6)
                            PrintStr = PrintStr & Space(1) & RSet("Amount", 10)
                            PrintStr = PrintStr & Space(1) & LSet("Remarks", 10)
                            PrintStr = PrintStr & RSet("Invoice", 6)
                            PrintStr = PrintStr & RSet("F", 2)
                            ' HeadStr keeps the header so the page-break block in the loop can
                            ' print it again.
                            Dim HeadStr As String = PrintStr
                            PrintLine(1, PrintStr)
                            PrintLine(1, "--------------------------------------------------------------------------------")
                            PrintLine(1, Chr(27) & Chr(18) & SSQL)
                            ' This layout goes one row further than the grouped one, up to
                            ' Rows.Count - 2. That last row is treated as a closing line.
                            For RowCount As Integer = 0 To .Rows.Count - 2
                                If CountLine > 56 Then
                                    PrintLine(1, "--------------------------------------------------------------------------------")
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, Chr(12))
                                    PrintLine(1, Chr(27) & Chr(67) & Chr(72))
                                    PrintLine(1, Chr(27) & Chr(14) & COM)
                                    PrintLine(1, Chr(27) & Chr(18) & add1 & "," & add2 & "," & area & "," & city)
                                    PageNo = PageNo + 1
                                    PrintLine(1, Chr(27) & Chr(18) & TitleStr & LSet("Page No : " & PageNo, 20))
                                    CountLine = 0
                                    PrintLine(1, "--------------------------------------------------------------------------------")
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    PrintLine(1, HeadStr)
                                    CountLine = CountLine + 1
                                    PrintLine(1, "--------------------------------------------------------------------------------")
                                    PrintLine(1, Chr(27) & Chr(18) & SSQL)
                                    CountLine = CountLine + 1
                                End If
                                ' The serial number is the grid index plus one, for example row 0
                                ' prints as 1.
                                PrintStr = LSet(CStr(RowCount + 1), 5)
                                ' The last printed row gets a blank serial number and has a rule
                                ' line printed above it, which sets it apart from the data rows.
                                If RowCount = .Rows.Count - 2 Then
                                    PrintStr = LSet("", 5)
                                End If
                                PrintStr = PrintStr & LSet(Trim(.Item("RecDate", RowCount).Value & ""), 10)
                                PrintStr = PrintStr & Space(1) & LSet(Trim(.Item("CusName", RowCount).Value & ""), 27)
                                ' Here the BillNo column shows RecIssNo, and InvoiceNo goes into
                                ' its own 6-character column.
                                PrintStr = PrintStr & Space(1) & RSet(Trim(.Item("RecIssNo", RowCount).Value & ""), 6)
                                PrintStr = PrintStr & Space(1) & RSet(Trim(.Item("Amount", RowCount).Value & ""), 10)
                                PrintStr = PrintStr & Space(1) & LSet(Trim(.Item("Remarks", RowCount).Value & ""), 10)
                                PrintStr = PrintStr & RSet(Trim(.Item("InvoiceNo", RowCount).Value & ""), 6)
                                If Trim(.Item("ChqNo", RowCount).Value & "") = "" Then
                                    PrintStr = PrintStr & RSet("C", 2)
                                Else
                                    PrintStr = PrintStr & RSet("Q", 2)
                                End If
                                If RowCount = .Rows.Count - 2 Then
                                    CountLine = CountLine + 1
                                    PrintLine(1, "--------------------------------------------------------------------------------")
                                End If
                                CountLine = CountLine + 1
                                PrintLine(1, PrintStr)
                            Next
                            PrintLine(1, "--------------------------------------------------------------------------------")
                        End If
                        ' The report file is closed before the batch file runs, so its contents
                        ' are complete when it is typed to the printer.
                        FileClose(1)
                        ' The batch file is written only when it is missing. An existing
                        ' SupSalPrint.Bat is used as it is, even if its contents differ.
                        If Dir(SKCurDir & "\SupSalPrint.Bat", vbNormal) = "" Then
                            FileOpen(1, SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                            ' The batch copies the report to the Prn device with type and output
                            ' redirection.
                            PrintLine(1, "type """ & SKCurDir & "\SupSales.txt"">Prn")
                            PrintLine(1, "Exit")
                            FileClose(1)
                        End If
                        ' Shell starts the batch minimised and returns at once, without waiting
                        ' for printing to finish.
                        Shell("""" & SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
                    End With
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides FrameView. The grid and its data stay as they are.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.F6 Then
            ' The user code is read from the main form's label. A blank or non-numeric code gives
            ' 0 and is refused.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            ' The date change needs the SK20 right for this user, as reported by SKAccess.
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            With DataView
                ' This looks up the receipt in Collection by refno, RecIssNo, Branch, YearControl,
                ' RDate, cash counter and node, limited to reciss 'R' rows whose bckup is 'Y'. Any
                ' match blocks the change.
                SSQL = "select * from Collection C where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
                Dim Reader As SqlDataReader
                Reader = SKDATA(SSQL, TranCon)
                If Reader.Read Then
                    MsgBox("Not Allow Date Change")
                    Exit Sub
                End If
                If MsgBox("Confirm Date Change", MsgBoxStyle.YesNo, "M.Ravindran") = MsgBoxResult.Yes Then
                    Dim ValidFlag As Boolean = False
                    ' InputBox returns an empty string on Cancel, so cancelling fails the length
                    ' check below.
                    Dim StrReasone As String = InputBox("Change Reason", "M.Ravindran")
                    ' The reason must have at least 10 characters after trimming. For example,
                    ' "wrong date" passes and "typo" is refused.
                    If Len(Trim(StrReasone)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters")
                        Exit Sub
                    End If
                    ' MsgReturn is cleared so that an empty value after the dialog means no date
                    ' was chosen. The dialog's date picker starts at the receipt's current date.
                    MsgReturn = ""
                    MsgMessage = "ENTER THE DATE"
                    MsgTitle = "M.Ravindran"
                    FrmMsgBox.DtpFrDate.Value = Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    If Trim(MsgReturn) = "" Then
                        MsgBox("Invalid Date")
                        Exit Sub
                    Else
                        Dim DelDate As String
                        ' The chosen date is used exactly as FrmMsgBox returned it, as text inside
                        ' the SQL.
                        DelDate = Trim(MsgReturn)
                        ' The WHERE clause matches on the old RDate taken from the grid, so it
                        ' finds the row before its date is changed. The SET part clears Transfered
                        ' and records the edit flag, date, staff, time and reason. Quotes in the
                        ' reason are doubled so they stay inside the SQL string literal.
                        SSQL = "Update Collection  set Transfered='',RDate='" & DelDate & "',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='" & Replace(Trim(StrReasone), "'", "''") & "' where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' "
                        If SKCREATE(SSQL, TranCon) Then
                            ' OutStanding is updated only after the Collection update succeeds,
                            ' with the same key and values.
                            SSQL = "Update OutStanding set Transfered='',RDate='" & DelDate & "',Edi='Y',Edidated='" & Now.ToString("dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='" & Replace(Trim(StrReasone), "'", "''") & "' where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' "
                            If SKCREATE(SSQL, TranCon) Then
                                ' ValidFlag becomes True only when SKCREATE reported success for
                                ' both updates.
                                ValidFlag = True
                            End If
                        End If
                        If ValidFlag = True Then
                            ' On success the view is reloaded through CmdView_Click, so the grid
                            ' shows the new date.
                            CmdView_Click(CmdView, SKClick)
                        Else
                            MsgBox("Fail")
                        End If
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.Delete Then
            ' The Delete branch uses the same user check as F6.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then
                MsgBox("Invalid User")
                Exit Sub
            End If
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then
                MsgBox("You are not Authorised")
                Exit Sub
            End If
            With DataView
                ' This is the same bckup 'Y' check as for the date change. Here the reader is
                ' closed before leaving.
                SSQL = "select * from Collection C where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
                Dim Reader As SqlDataReader
                Reader = SKDATA(SSQL, TranCon)
                If Reader.Read Then
                    MsgBox("Not Allow Delete")
                    Reader.Close()
                    Exit Sub
                End If
                If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "M.Ravindran") = MsgBoxResult.Yes Then
                    Dim ValidFlag As Boolean = False
                    ' The delete reason follows the same 10-character minimum as the date-change
                    ' reason.
                    Dim StrDelReasone As String = InputBox("Delete Reason", "M.Ravindran")
                    If Len(Trim(StrDelReasone)) < 10 Then
                        MsgBox("Reason Minimum 10 Letters")
                        Exit Sub
                    End If
                    ' The delete is a soft delete: the row stays in the table and gets de='Y' with
                    ' the date, staff, time and reason, and Transfered is cleared.
                    SSQL = "Update Collection  set Transfered='',DelReason='" & Replace(Trim(StrDelReasone), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' "
                    If SKCREATE(SSQL, TranCon) Then
                        ' OutStanding is flagged the same way, and only after Collection
                        ' succeeded.
                        SSQL = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(StrDelReasone), "'", "''") & "',de='Y',dedated='" & Now.ToString("dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(.Item("RefNo", .CurrentRow.Index).Value) & " and RecIssNo=" & Val(.Item("RecIssNo", .CurrentRow.Index).Value) & " and Branch=" & Val(.Item("Branch", .CurrentRow.Index).Value) & " and YearControl='" & Trim(.Item("YearControl", .CurrentRow.Index).Value) & "' and RDate='" & Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy") & "' and cashcountercode='" & Trim(.Item("CashCounterCode", .CurrentRow.Index).Value) & "' and node_id='" & Trim(.Item("Node_Id", .CurrentRow.Index).Value) & "' "
                        If SKCREATE(SSQL, TranCon) Then
                            ValidFlag = True
                        End If
                    End If
                    ' The grid is refreshed only when both updates succeeded. Otherwise "Fail" is
                    ' shown.
                    If ValidFlag = True Then
                        CmdView_Click(CmdView, SKClick)
                    Else
                        MsgBox("Fail")
                    End If
                End If
            End With
        ElseIf e.KeyCode = Keys.E Then
            With DataView
                ' CmdAdd_Click runs before the fields are filled, so anything it sets on these
                ' controls is replaced by the row's values below.
                CmdAdd_Click(CmdAdd, SKClick)
                ' ERecIssNo and EReceiptNo both come from RecIssNo. Together with ERefNo,
                ' EYearControl and ERDate they identify the receipt being edited in the queries
                ' below.
                ERecIssNo = Val(.Item("RecIssNo", .CurrentRow.Index).Value)
                EReceiptNo = Val(.Item("RecIssNo", .CurrentRow.Index).Value)
                ERefNo = Val(.Item("RefNo", .CurrentRow.Index).Value)
                EYearControl = Trim(.Item("YearControl", .CurrentRow.Index).Value)
                ERDate = Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")
                TxtChqNo.Text = Trim(.Item("ChqNo", .CurrentRow.Index).Value & "")
                TxtRemarks.Text = Trim(.Item("Remarks", .CurrentRow.Index).Value & "")
                ' Collection mode by BType: TRAN gives CASH, RREC gives CREDITCARD, BREC gives
                ' CHEQUE, OREC gives ONLINE, and anything else gives CASH. A later check can still
                ' switch it to PETTYCASH.
                If UCase(Trim(.Item("BType", .CurrentRow.Index).Value & "")) = "TRAN" Then
                    CboColl.Text = "CASH"
                ElseIf UCase(Trim(.Item("BType", .CurrentRow.Index).Value & "")) = "RREC" Then
                    CboColl.Text = "CREDITCARD"
                ElseIf UCase(Trim(.Item("BType", .CurrentRow.Index).Value & "")) = "BREC" Then
                    CboColl.Text = "CHEQUE"
                ElseIf UCase(Trim(.Item("BType", .CurrentRow.Index).Value & "")) = "OREC" Then
                    CboColl.Text = "ONLINE"
                Else
                    CboColl.Text = "CASH"
                End If
                ' The cheque date is set only when the cell is not blank. Otherwise DtpChqdate
                ' keeps whatever value it had.
                If Trim(.Item("ChqDate", .CurrentRow.Index).Value & "") <> "" Then
                    DtpChqdate.Text = Format(.Item("ChqDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")
                End If
                DtpTranDate.Value = Format(.Item("RDate", .CurrentRow.Index).Value, "dd/MMM/yyyy")
                ' The combo text uses the form "name`code". The code after the backtick is read
                ' back later with InStr and Mid.
                CboBranch.Text = Trim(.Item("BranchName", .CurrentRow.Index).Value) & "`" & Val(.Item("Branch", .CurrentRow.Index).Value & "")
                ' The project combo is refilled with just the row's project. If that project is
                ' not found, editing stops before EntMode is set.
                cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & Val(.Item("ProjectCode", .CurrentRow.Index).Value & "") & " Order By ProjectCode", MainCon, "")
                If cboProject.Items.Count > 0 Then
                    cboProject.Text = cboProject.Items(0)
                Else
                    MsgBox("Project Name Empty")
                    Exit Sub
                End If
                ' EntMode is set to 2 only after the project check has passed.
                EntMode = 2
                CmbParty.Text = Trim(.Item("CusName", .CurrentRow.Index).Value) & "`" & Val(.Item("CusCode", .CurrentRow.Index).Value & "")
                ' The party's key-down logic is called directly with E1, so it runs for the party
                ' set on the line above.
                CmbParty_KeyDown(CmbParty, E1)
                ' This adds up TDS, Others and Discount over the receipt's OutStanding rows that
                ' are not soft-deleted, grouped by OthersAcCode. Only the first group is read. For
                ' example, for the branch text "MAIN`3", InStr gives 5 and Mid from position 6
                ' gives "3", so Branch is 3.
                SSQL = "Select Sum(TDS) TDS,sum(Others) Others,OthersACCode,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.OthersACCode) OtherAcName,Sum(Discount) Discount  from Outstanding D where isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & EYearControl & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by OthersAcCode "
                Dim Reader As SqlDataReader
                Reader = SKDATA(SSQL, TranCon)
                If Reader.Read Then
                    ' Only non-zero sums are written, so a zero leaves the matching text box as it
                    ' was.
                    If Val(Reader.Item("Tds") & "") <> 0 Then
                        TxtTDS.Text = Format(Val(Reader.Item("Tds") & ""), "0.00")
                    End If
                    If Val(Reader.Item("Discount") & "") <> 0 Then
                        TxtDiscount.Text = Format(Val(Reader.Item("Discount") & ""), "0.00")
                    End If
                    If Val(Reader.Item("Others") & "") <> 0 Then
                        TxtOthers.Text = Format(Val(Reader.Item("Others") & ""), "0.00")
                    End If
                    CboOthers.Text = Trim(Reader.Item("OtherAcName") & "") & "`" & Val(Trim(Reader.Item("OthersAcCode") & ""))
                End If
                DtpTranDate.Checked = True
                ' This reads the first matching Collection row with flag C, Q, R or O, together
                ' with the name of the active bank whose account code equals the row's CusCode.
                SSQL = "Select top 1 CashCounterReport,BillDate,CusCode,(Select top 1 BankName from " & MAINDB & ".Dbo.BankMaster with (nolock) where BankAcCode=D.Cuscode and isnull(Active,'')<>'N') CusName  from Collection D where isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & EYearControl & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and flag in('C','Q','R','O')  "
                Reader = SKDATA(SSQL, TranCon)
                If Reader.Read Then
                    CboBank.Text = Trim(Reader.Item("CusName") & "") & "`" & Val(Trim(Reader.Item("CusCode") & ""))
                    ' A blank BillDate unchecks DtpTranDate, overriding the True set just above.
                    If Trim(Reader.Item("BillDate") & "") = "" Then
                        DtpTranDate.Checked = False
                    End If
                    ' A CashCounterReport of N switches the collection mode to PETTYCASH,
                    ' overriding the BType mapping above.
                    If UCase(Trim(Reader.Item("CashCounterReport") & "")) = "N" Then
                        CboColl.Text = "PETTYCASH"
                    End If
                End If
                ' EAmount records TxtAmount as it stands after all the loading above, so it holds
                ' the amount from before the edit.
                EAmount = Val(TxtAmount.Text)
                TxtAmount.Focus()
            End With
        End If
    End Sub
End Class
