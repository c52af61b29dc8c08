Imports System.Data.SqlClient
Partial Public Class FrmSuperMarketOutStanding
    Inherits System.Windows.Forms.Form

#Region "Form KeyDown"

    ''' <summary>
    ''' Every branch reads the grid's current row by column name, so the grid must keep these column
    ''' names for every key to work. Any key not matched below is ignored.
    ''' </summary>
    Private Sub DataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataView.KeyDown
        ' `MySql` is used both for SQL text and as a buffer for separator lines in the text
        ' report. `RsData` is reused across several queries, so each reader is closed before
        ' `RsData` is assigned again.
        Dim MySql As String = "" : Dim RsData As SqlDataReader
        If e.KeyCode = Keys.D Then
            Dim DataV As DataGridView = DataView
            ' File number 1 is opened for output, which creates the file or overwrites it. The
            ' same number is reused later in the print branch, so it has to be closed before the
            ' next `FileOpen(1, ...)`.
            FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            ' Each line has the form label, padding, colon, value, with the labels padded so that
            ' the colons line up at column 13. `Val` turns a non-numeric cell into 0.
            PrintLine(1, "RefNo" & Space(7) & ":" & Val(DataV("RefNo", DataV.CurrentRow.Index).Value))
            PrintLine(1, "RecIssNo" & Space(4) & ":" & Val(DataV("REcIssNo", DataV.CurrentRow.Index).Value))
            PrintLine(1, "BillType" & Space(4) & ":" & "I")
            PrintLine(1, "YearControl" & Space(1) & ":" & Trim(DataV("YearControl", DataV.CurrentRow.Index).Value))
            PrintLine(1, "BillDate" & Space(4) & ":" & Format(DataV("RDate", DataV.CurrentRow.Index).Value, "dd/MMM/yyyy"))
            FileClose(1)
            ' `MsgReturn` is preset to "No", so closing the dialog without choosing keeps the
            ' answer negative and `RecPrint` is skipped.
            MsgReturn = "No" : MsgMessage = "Do You Want Print ?" : MsgTitle = "M.Raman" : MsgShow = "2" : MsgFocus = "1"
            FrmMsgBox.ShowDialog()
            If MsgReturn = "Yes" Then RecPrint()
            DataV = Nothing
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 export: the grid widths and visibility are mirrored onto `MsfView` first, so the
            ' saved sheet matches what is on screen.
            Dim SaveDio As New SaveFileDialog : Dim Filepath As String = ""
            Dim I As Integer
            ' The columns are matched by index, which assumes `MsfView` has at least as many
            ' columns as `DataView`, in the same order.
            With DataView
                For I = 0 To .ColumnCount - 1
                    MsfView.Cols(I).Width = .Columns(I).Width
                    MsfView.Cols(I).Visible = .Columns(I).Visible
                Next I
            End With
            ' Only the `.xls` extension is offered. A cancelled dialog leaves `Filepath` empty,
            ' and the check below then stops with a message.
            SaveDio.Filter = "(*.xls)|*.xls"
            If SaveDio.ShowDialog = Windows.Forms.DialogResult.OK Then
                Filepath = SaveDio.FileName
            End If
            SaveDio.Dispose()
            If Trim(Filepath) = "" Then MsgBox("InValid File") : Exit Sub
            ' `IncludeFixedCells` also writes the grid's fixed header cells, so the column
            ' captions appear in the workbook.
            MsfView.SaveExcel(Filepath, "OUTSTANDINGRECEIPTS", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells) : Dim SheetPath As Object
            ' `StartExcel` gives back an automation object, and `Nothing` is taken to mean that
            ' Excel could not be started. The object is late-bound, so `Workbooks.Open` and
            ' `Visible` are resolved at run time.
            SheetPath = StartExcel() : If SheetPath Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            SheetPath.Workbooks.Open(Filepath) : SheetPath.Visible = True
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            ' Ctrl+P: one question to confirm printing, then a second that chooses between the
            ' laser path and the plain-text report. The second question defaults to No, so
            ' pressing Enter picks the text report.
            If MsgBox("Do You Want Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "M.Raman") = MsgBoxResult.Yes Then
                If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "M.Raman") = MsgBoxResult.Yes Then
                    Dim I As Integer
                    With DataView
                        For I = 0 To .ColumnCount - 1
                            MsfView.Cols(I).Width = .Columns(I).Width
                            MsfView.Cols(I).Visible = .Columns(I).Visible
                        Next I
                    End With
                    Dim PgHDR As String = "" : Dim PrtDoc As System.Drawing.Printing.PrintDocument
                    ' The page header shows the date range from the two pickers, each formatted as
                    ' a two-digit day, abbreviated month and four-digit year.
                    PgHDR = "OUTSTANDING RECEIPTS  DATE : " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                    PrtDoc = MsfView.PrintParameters.PrintDocument
                    ' Portrait orientation is forced on the grid's own print document before
                    ' `PrintGrid` opens its setup dialog, where the user can still change it.
                    With PrtDoc.DefaultPageSettings() : .Landscape = False : End With
                    ' `FitToPageWidth` scales the columns to one page width. The footer passes
                    ' `{0}` and `{1}` through for the grid to fill with the page number and page
                    ' count.
                    MsfView.PrintGrid("OUTSTANDINGRECEIPTSREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, PgHDR, " " & vbTab & "Page {0} of {1}")
                Else
                    Dim DataV As DataGridView = DataView
                    Dim I As Integer
                    ' Plain-text report path: lines are written with printer escape sequences to
                    ' `SupSales.txt`, which a batch file later sends to the printer device.
                    FileOpen(1, conset.SKCurDir & "\SupSales.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                    ' Every page starts with the same block: this escape sequence, the company
                    ' name sent after `Chr(14)`, and the address line. In ESC/P, `Chr(14)` prints
                    ' that line double-width.
                    PrintLine(1, Chr(27) & "CH")
                    PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                    ' `Chr(18)` in ESC/P cancels condensed mode. It is sent before every report
                    ' line so that each line prints at normal pitch.
                    PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                    Dim PageNo As Long = 0 : Dim PgHead As String = "" : Dim BilNos As String = ""
                    PageNo = PageNo + 1
                    PgHead = "OUTSTANDING RECEIPTS DATE : " & Format(DtpView.Value, "dd/MMM/yyyy") & " - " & Format(DtpViewTo.Value, "dd/MMM/yyyy")
                    ' `LSet` pads with spaces or truncates to exactly 60 characters. Adding the
                    ' 20-character page field gives an 80-character heading line, for example
                    ' "Page No : 1" followed by nine spaces.
                    PgHead = LSet(PgHead, 60)
                    PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                    ' `Totals` holds the branch subtotals and `GTot` the grand totals. In both,
                    ' index 0 is the amount and index 1 is the +/- difference; index 2 is never
                    ' used. `SerNo` counts rows in the current branch and `GSerNo` counts all
                    ' rows.
                    Dim RowCount As Integer = 0 : Dim Totals(2) As Double : Dim GTot(2) As Double
                    ' `BranchName` starts with a fixed string, so the first row whose `Remark1`
                    ' differs from it prints a branch heading before any detail line.
                    Dim SerNo As Integer = 0 : Dim GSerNo As Integer = 0 : Dim BranchName As String = "x.2235"
                    ' For the listed `compcode` values the report is grouped by branch, with
                    ' subtotals and a grand total. All other codes get the flat layout in the
                    ' `Else` part.
                    If UCase(Trim(compcode)) = "SRR64" Or UCase(Trim(compcode)) = "SRR65" Or UCase(Trim(compcode)) = "SRR77" Or UCase(Trim(compcode)) = "SRR78" Or UCase(Trim(compcode)) = "SRR01" Then
                        MySql = "------------------------------------------------------------------------------------------------"
                        PrintLine(1, Chr(27) & Chr(18) & MySql)
                        RowCount = RowCount + 1
                        ' Detail rows are 96 characters wide: S.No 5, Date 10, Name 27, BillNo 7,
                        ' Amount 12, +/- 5, Remarks 22 and F 2, with single spaces between the
                        ' first seven fields. `LSet` left-aligns and `RSet` right-aligns, and both
                        ' truncate text that is too long.
                        BilNos = LSet("S.No", 5)
                        BilNos = BilNos & Space(1) & LSet("Date", 10)
                        BilNos = BilNos & Space(1) & LSet("Name", 27)
                        BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                        BilNos = BilNos & Space(1) & RSet("Amount", 12)
                        BilNos = BilNos & Space(1) & RSet("+/-", 5)
                        BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                        BilNos = BilNos & RSet("F", 2)
                        PrintLine(1, Chr(27) & Chr(18) & BilNos)
                        MySql = "------------------------------------------------------------------------------------------------"
                        PrintLine(1, Chr(27) & Chr(18) & MySql)
                        Totals(0) = 0 : Totals(1) = 0 : GTot(0) = 0 : GTot(1) = 0
                        ' The loop ends at `Rows.Count - 3`, so the last two grid rows are not
                        ' printed in this layout.
                        For I = 0 To DataV.Rows.Count - 3
                            ' `RowCount` counts the lines printed since the last page header. Once
                            ' it passes 56, the page is closed with a separator and form feed
                            ' (`Chr(12)`), and the company block, page header and column header
                            ' are printed again. `RowCount` then restarts at 2.
                            If RowCount > 56 Then
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                BilNos = LSet("S.No", 5)
                                BilNos = BilNos & Space(1) & LSet("Date", 10)
                                BilNos = BilNos & Space(1) & LSet("Name", 27)
                                BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                                BilNos = BilNos & Space(1) & RSet("Amount", 12)
                                BilNos = BilNos & Space(1) & RSet("+/-", 5)
                                BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                                BilNos = BilNos & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            ' A change in `Remark1` (compared trimmed and upper-case) starts a new
                            ' branch group. Appending "" turns a null cell into an empty string,
                            ' so a null is read as an empty branch name.
                            If Not UCase(Trim(BranchName)) = UCase(Trim((DataV.Item("Remark1", I).Value & ""))) Then
                                ' When the previous group has rows, its subtotal is printed before
                                ' the new heading. For the first group `SerNo` is 0, so only the
                                ' heading is printed.
                                If SerNo > 0 Then
                                    RowCount = RowCount + 1
                                    MySql = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & MySql)
                                    ' On a subtotal line the S.No column shows how many rows the
                                    ' group had, not a serial number.
                                    BilNos = LSet(SerNo, 5)
                                    BilNos = BilNos & Space(1) & LSet("", 10)
                                    BilNos = BilNos & Space(1) & LSet("TOTAL", 27)
                                    BilNos = BilNos & Space(1) & RSet("", 7)
                                    ' Zero totals print as blanks. For example, a subtotal of
                                    ' 2500.5 prints right-aligned as "2500.50" in 12 columns,
                                    ' while the +/- total is rounded to a whole number with the
                                    ' "0" format.
                                    BilNos = BilNos & Space(1) & RSet(IIf(Val(Totals(0)) = 0, "", Format(Val(Totals(0)), "0.00")), 12)
                                    BilNos = BilNos & Space(1) & RSet(IIf(Val(Totals(1)) = 0, "", Format(Val(Totals(1)), "0")), 5)
                                    BilNos = BilNos & Space(1) & LSet("", 22)
                                    BilNos = BilNos & RSet("", 2)
                                    RowCount = RowCount + 1
                                    PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                    RowCount = RowCount + 1
                                    MySql = "------------------------------------------------------------------------------------------------"
                                    PrintLine(1, Chr(27) & Chr(18) & MySql)
                                    SerNo = 0 : Totals(0) = 0 : Totals(1) = 0
                                    BranchName = UCase(Trim((DataV.Item("Remark1", I).Value & "")))
                                    RowCount = RowCount + 1
                                    ' In ESC/P, `ESC G` and `ESC H` turn double-strike on and off,
                                    ' so the branch name prints emphasized on its own line.
                                    PrintLine(1, Chr(27) & "G" & BranchName & Chr(27) & "H")
                                Else
                                    BranchName = UCase(Trim((DataV.Item("Remark1", I).Value & "")))
                                    RowCount = RowCount + 1
                                    PrintLine(1, Chr(27) & "G" & BranchName & Chr(27) & "H")
                                End If
                            End If
                            ' Each detail row advances both the branch serial and the overall
                            ' serial. The S.No column shows the serial within the branch.
                            SerNo = SerNo + 1
                            GSerNo = GSerNo + 1
                            BilNos = LSet(SerNo, 5)
                            BilNos = BilNos & Space(1) & LSet(Trim((DataV.Item("RecDate", I).Value & "")), 10)
                            BilNos = BilNos & Space(1) & LSet(Trim((DataV.Item("CusName", I).Value & "")), 27)
                            BilNos = BilNos & Space(1) & RSet(Trim((DataV.Item("InvoiceNo", I).Value & "")), 7)
                            BilNos = BilNos & Space(1) & RSet(Trim((DataV.Item("Amount", I).Value & "")), 12)
                            ' The amounts are parsed with `Val`, so a blank or non-numeric cell
                            ' adds 0 to both the branch total and the grand total.
                            Totals(0) = Val(Totals(0)) + Val(Trim((DataV.Item("Amount", I).Value & "")))
                            GTot(0) = Val(GTot(0)) + Val(Trim((DataV.Item("Amount", I).Value & "")))
                            ' The +/- column is `Amounts` minus `Amount`, left blank when the
                            ' difference is zero. For example, `Amounts` 1005 and `Amount` 1000
                            ' print "5" and add 5 to `Totals(1)` and `GTot(1)`.
                            BilNos = BilNos & Space(1) & RSet(IIf(Val(Trim((DataV.Item("Amounts", I).Value & ""))) - Val(Trim((DataV.Item("Amount", I).Value & ""))) = 0, "", Val(Trim((DataV.Item("Amounts", I).Value & ""))) - Val(Trim((DataV.Item("Amount", I).Value & "")))), 5)
                            Totals(1) = Val(Totals(1)) + Val(Trim((DataV.Item("Amounts", I).Value & ""))) - Val(Trim((DataV.Item("Amount", I).Value & "")))
                            GTot(1) = Val(GTot(1)) + Val(Trim((DataV.Item("Amounts", I).Value & ""))) - Val(Trim((DataV.Item("Amount", I).Value & "")))
                            BilNos = BilNos & Space(1) & LSet(Trim((DataV.Item("Remarks", I).Value & "")), 22)
                            ' The F column shows "C" when the row has no cheque number and "Q"
                            ' when it has one.
                            If Trim((DataV.Item("ChqNo", I).Value & "")) = "" Then
                                BilNos = BilNos & RSet("C", 2)
                            Else
                                BilNos = BilNos & RSet("Q", 2)
                            End If
                            RowCount = RowCount + 1
                            PrintLine(1, Chr(27) & Chr(18) & BilNos)
                        Next
                        ' After the loop, a page that is already full is broken before the last
                        ' subtotal, so the subtotal does not run past the 56-line limit.
                        If RowCount > 56 Then
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                            PrintLine(1, Chr(12))
                            PrintLine(1, Chr(27) & "CH")
                            PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                            PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                            PageNo = PageNo + 1
                            PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                            RowCount = 0
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                            RowCount = RowCount + 1
                            BilNos = LSet("S.No", 5)
                            BilNos = BilNos & Space(1) & LSet("Date", 10)
                            BilNos = BilNos & Space(1) & LSet("Name", 27)
                            BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                            BilNos = BilNos & Space(1) & RSet("Amount", 12)
                            BilNos = BilNos & Space(1) & RSet("+/-", 5)
                            BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                            BilNos = BilNos & RSet("F", 2)
                            PrintLine(1, Chr(27) & Chr(18) & BilNos)
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                            RowCount = RowCount + 1
                        End If
                        ' Prints the subtotal of the last branch group. This is needed because
                        ' inside the loop a subtotal is only printed when the branch changes.
                        If SerNo > 0 Then
                            RowCount = RowCount + 1
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                            ' The page limit is checked again between the separator and the
                            ' subtotal, and once more after the subtotal, because each of these
                            ' adds lines.
                            If RowCount > 56 Then
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                BilNos = LSet("S.No", 5)
                                BilNos = BilNos & Space(1) & LSet("Date", 10)
                                BilNos = BilNos & Space(1) & LSet("Name", 27)
                                BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                                BilNos = BilNos & Space(1) & RSet("Amount", 12)
                                BilNos = BilNos & Space(1) & RSet("+/-", 5)
                                BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                                BilNos = BilNos & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            BilNos = LSet(SerNo, 5)
                            BilNos = BilNos & Space(1) & LSet("", 10)
                            BilNos = BilNos & Space(1) & LSet("TOTAL", 27)
                            BilNos = BilNos & Space(1) & RSet("", 7)
                            BilNos = BilNos & Space(1) & RSet(IIf(Val(Totals(0)) = 0, "", Format(Val(Totals(0)), "0.00")), 12)
                            BilNos = BilNos & Space(1) & RSet(IIf(Val(Totals(1)) = 0, "", Format(Val(Totals(1)), "0")), 5)
                            BilNos = BilNos & Space(1) & LSet("", 22)
                            BilNos = BilNos & RSet("", 2)

                            RowCount = RowCount + 1
                            PrintLine(1, Chr(27) & Chr(18) & BilNos)
                            If RowCount > 56 Then
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                BilNos = LSet("S.No", 5)
                                BilNos = BilNos & Space(1) & LSet("Date", 10)
                                BilNos = BilNos & Space(1) & LSet("Name", 27)
                                BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                                BilNos = BilNos & Space(1) & RSet("Amount", 12)
                                BilNos = BilNos & Space(1) & RSet("+/-", 5)
                                BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                                BilNos = BilNos & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            ' The branch accumulators are cleared once the last group has been
                            ' printed. Only the grand totals go on to the next step.
                            SerNo = 0 : Totals(0) = 0 : Totals(1) = 0
                        End If
                        ' The grand total is printed only if at least one detail row was printed.
                        If GSerNo > 0 Then
                            If RowCount > 56 Then
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                BilNos = LSet("S.No", 5)
                                BilNos = BilNos & Space(1) & LSet("Date", 10)
                                BilNos = BilNos & Space(1) & LSet("Name", 27)
                                BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                                BilNos = BilNos & Space(1) & RSet("Amount", 12)
                                BilNos = BilNos & Space(1) & RSet("+/-", 5)
                                BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                                BilNos = BilNos & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            RowCount = RowCount + 1
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                            ' On the grand total line, the S.No column shows the total number of
                            ' detail rows across all branches.
                            BilNos = LSet(GSerNo, 5)
                            BilNos = BilNos & Space(1) & LSet("", 10)
                            BilNos = BilNos & Space(1) & LSet("GRAND TOTAL", 27)
                            BilNos = BilNos & Space(1) & RSet("", 7)
                            BilNos = BilNos & Space(1) & RSet(IIf(Val(GTot(0)) = 0, "", Format(Val(GTot(0)), "0.00")), 12)
                            BilNos = BilNos & Space(1) & RSet(IIf(Val(GTot(1)) = 0, "", Format(Val(GTot(1)), "0")), 5)
                            BilNos = BilNos & Space(1) & LSet("", 22)
                            BilNos = BilNos & RSet("", 2)
                            ' The finished line is kept in `GrandLine` because a page break below
                            ' rebuilds `BilNos` as the column header. Printing `BilNos` after a
                            ' break would repeat the header instead of the grand total.
                            Dim GrandLine As String = BilNos
                            If RowCount > 56 Then
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                BilNos = LSet("S.No", 5)
                                BilNos = BilNos & Space(1) & LSet("Date", 10)
                                BilNos = BilNos & Space(1) & LSet("Name", 27)
                                BilNos = BilNos & Space(1) & RSet("BillNo", 7)
                                BilNos = BilNos & Space(1) & RSet("Amount", 12)
                                BilNos = BilNos & Space(1) & RSet("+/-", 5)
                                BilNos = BilNos & Space(1) & LSet("Remarks", 22)
                                BilNos = BilNos & RSet("F", 2)
                                PrintLine(1, Chr(27) & Chr(18) & BilNos)
                                MySql = "------------------------------------------------------------------------------------------------"
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            RowCount = RowCount + 1
                            PrintLine(1, Chr(27) & Chr(18) & GrandLine)
                            ' The grand totals are reset after printing, so they never carry over
                            ' into a later use within this method.
                            GSerNo = 0 : GTot(0) = 0 : GTot(1) = 0
                            RowCount = RowCount + 1
                            MySql = "------------------------------------------------------------------------------------------------"
                            PrintLine(1, Chr(27) & Chr(18) & MySql)
                        End If
                    Else
                        ' Flat layout for other `compcode` values: 80-character rows with no
                        ' branch grouping. The BillNo column is filled from `RecIssNo`, and a
                        ' separate Invoice column shows `InvoiceNo`.
                        PrintLine(1, "--------------------------------------------------------------------------------")
                        PrintLine(1, Chr(27) & Chr(18) & MySql)
                        RowCount = RowCount + 1
                        BilNos = LSet("S.No", 5)
                        BilNos = BilNos & LSet("Date", 10)
                        BilNos = BilNos & Space(1) & LSet("Name", 27)
                        BilNos = BilNos & Space(1) & RSet("BillNo", 6)
                        BilNos = BilNos & Space(1) & RSet("Amount", 10)
                        BilNos = BilNos & Space(1) & LSet("Remarks", 10)
                        BilNos = BilNos & RSet("Invoice", 6)
                        BilNos = BilNos & RSet("F", 2)
                        PrintLine(1, BilNos)
                        PrintLine(1, "--------------------------------------------------------------------------------")
                        PrintLine(1, Chr(27) & Chr(18) & MySql)
                        ' Unlike the grouped layout, this loop runs to `Rows.Count - 2`, so it
                        ' includes one more row.
                        For I = 0 To DataV.Rows.Count - 2
                            If RowCount > 56 Then
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(12))
                                PrintLine(1, Chr(27) & "CH")
                                PrintLine(1, Chr(27) & Chr(14) & conset.COM)
                                PrintLine(1, Chr(27) & Chr(18) & conset.add1 & "," & conset.add2 & "," & conset.area & "," & conset.city)
                                PageNo = PageNo + 1
                                PrintLine(1, Chr(27) & Chr(18) & PgHead & LSet("Page No : " & PageNo, 20))
                                RowCount = 0
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                PrintLine(1, Chr(27) & Chr(18) & MySql)
                                RowCount = RowCount + 1
                            End If
                            ' The serial is the grid index plus one. For example, with a
                            ' `Rows.Count` of 5, rows 0 to 2 print serials 1 to 3.
                            BilNos = LSet(I + 1, 5)
                            ' The last row in the loop prints with a blank serial and gets a
                            ' separator line above it, so it stands apart from the numbered rows.
                            ' In the example above, that is row 3.
                            If I = DataV.Rows.Count - 2 Then BilNos = LSet("", 5)
                            BilNos = BilNos & LSet(Trim((DataV.Item("RecDate", I).Value & "")), 10)
                            BilNos = BilNos & Space(1) & LSet(Trim((DataV.Item("CusName", I).Value & "")), 27)
                            BilNos = BilNos & Space(1) & RSet(Trim((DataV.Item("RecIssNo", I).Value & "")), 6)
                            BilNos = BilNos & Space(1) & RSet(Trim((DataV.Item("Amount", I).Value & "")), 10)
                            BilNos = BilNos & Space(1) & LSet(Trim((DataV.Item("Remarks", I).Value & "")), 10)
                            BilNos = BilNos & RSet(Trim((DataV.Item("InvoiceNo", I).Value & "")), 6)
                            If Trim((DataV.Item("ChqNo", I).Value & "")) = "" Then
                                BilNos = BilNos & RSet("C", 2)
                            Else
                                BilNos = BilNos & RSet("Q", 2)
                            End If
                            If I = DataV.Rows.Count - 2 Then
                                RowCount = RowCount + 1
                                PrintLine(1, "--------------------------------------------------------------------------------")
                            End If
                            RowCount = RowCount + 1
                            PrintLine(1, BilNos)
                        Next
                        PrintLine(1, "--------------------------------------------------------------------------------")
                    End If
                    ' The report file must be closed before the batch file below can reuse file
                    ' number 1 and before `type` reads the report.
                    FileClose(1) : DataV = Nothing
                    ' `Dir` returns an empty string when the file does not exist, so the batch
                    ' file is only written once. An existing `SupSalPrint.Bat` is run as it is.
                    If Dir(conset.SKCurDir & "\SupSalPrint.Bat") = "" Then
                        FileOpen(1, conset.SKCurDir & "\SupSalPrint.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                        ' `type ... >Prn` copies the text file straight to the printer device, so
                        ' the escape sequences reach the printer without any page formatting in
                        ' between.
                        PrintLine(1, "type """ & conset.SKCurDir & "\SupSales.txt""" & ">Prn")
                        PrintLine(1, "Exit")
                        FileClose(1)
                    End If
                    ' `Shell` starts the batch file minimized and returns at once, without waiting
                    ' for printing to finish.
                    Shell("""" & conset.SKCurDir & "\SupSalPrint.Bat""", AppWinStyle.MinimizedFocus)
                End If
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape hides the frame that holds the grid and leaves its data unchanged.
            FrameView.Visible = False
        ElseIf e.KeyCode = Keys.F6 Then
            ' F6 date change. The user code is read from the main form's label, and 0 (blank or
            ' non-numeric) is refused before the access check.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            ' Looks for a matching `Collection` row with `reciss='R'` and `bckup` set to 'Y'. The
            ' row is identified by `RefNo`, `RecIssNo`, `Branch`, `YearControl`, `RDate`,
            ' `CashCounterCode` and `Node_Id`. If such a row is found, the date change is refused.
            MySql = "select * from Collection C where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & _
                     Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
            If GetRecord(MySql, conset.TranCon) Then MsgBox("Not Allow Date Change") : Exit Sub
            If MsgBox("Confirm Date Change", MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                Dim Flag As Boolean = False : Dim ChaReason As String = ""
                ' A cancelled `InputBox` returns an empty string, which fails the length check
                ' below just like a short reason.
                ChaReason = InputBox("Change Reason", "M.Raman", "")
                ' The reason must be at least 10 characters after trimming. For example, "wrong
                ' date" passes with exactly 10 characters.
                If Len(Trim(ChaReason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                Dim DateChange As String
                MsgReturn = "" : MsgMessage = "ENTER THE DATE" : MsgTitle = "M.Raman"
                ' The dialog's date picker is seeded with the row's current date, so the user
                ' starts from the existing value.
                FrmMsgBox.DtpFrDate.Value = Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy")
                MsgShow = "4"
                FrmMsgBox.ShowDialog()
                ' An empty `MsgReturn` after the dialog counts as no date chosen, and nothing is
                ' updated.
                If Trim(MsgReturn) = "" Then MsgBox("Invalid Date") : Exit Sub
                DateChange = Trim(MsgReturn)
                ' The `WHERE` clause uses the old `RDate` still shown in the grid, so this
                ' statement has to be built before any refresh. Single quotes in the new date and
                ' the reason are doubled to keep the SQL literals intact. `EdiTime` is written
                ' without zero padding, for example "9:5:3".
                MySql = "Update Collection  set Transfered='',RDate='" & Replace(DateChange, "'", "''") & "',Edi='Y',Edidated='" & Format(Now, "dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='" & Replace(Trim(ChaReason), "'", "''") & "' where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                Dim TmpDaybook As String

                ' `OutStanding` gets the same change only after the `Collection` update reports
                ' success. `Flag` becomes true only when both statements succeed.
                If SKCREATE(MySql, conset.TranCon) = True Then
                    TmpDaybook = "Update OutStanding set Transfered='',RDate='" & Replace(DateChange, "'", "''") & "',Edi='Y',Edidated='" & Format(Now, "dd/MMM/yyyy") & "',EdiStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",EdiTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',DelReason='" & Replace(Trim(ChaReason), "'", "''") & "' where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                    If SKCREATE(TmpDaybook, conset.TranCon) = True Then Flag = True
                End If
                ' On success the grid is reloaded through the view button's handler, so it shows
                ' the new date. Otherwise a generic failure message is shown.
                If Flag = True Then
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete: the same user-code, access-right and flagged-row checks as the date change,
            ' followed by a soft delete that marks the rows rather than removing them.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            MySql = "select * from Collection C where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & _
                     Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
            If GetRecord(MySql, conset.TranCon) Then MsgBox("Not Allow Delete") : Exit Sub
            If MsgBox("Confirm Delete", MsgBoxStyle.YesNo, "M.Raman") = MsgBoxResult.Yes Then
                Dim DayCheck As String = ""
                ' The reference date for "today" is the latest `CurDate` in `DateSession` where
                ' `projectcode=1`. A missing or blank value stops the delete.
                RsData = SKDATA("Select Max(CurDate) Dates from DateSession where projectcode=1", conset.TranCon)
                If RsData.Read = True Then
                    If Not Trim(RsData("Dates") & "") = "" Then
                        DayCheck = Format(RsData("Dates"), "dd/MMM/yyyy")
                    Else
                        RsData.Close() : MsgBox("Date Session Failed") : Exit Sub
                    End If
                Else
                    RsData.Close() : MsgBox("Date Session Failed") : Exit Sub
                End If
                RsData.Close()
                ' The dates are compared as formatted strings, so any time of day is ignored. A
                ' row from an earlier date asks for the previous-date password, and a row from the
                ' current date asks for the ordinary delete password.
                If Not Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") = DayCheck Then
                    ' Passwords are only requested for the listed `compcode` values. Other
                    ' companies skip straight to the reason prompt.
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        MsgMessage = "Enter the Password for Previous Date Delete" : MsgTitle = "M.Raman"
                        ' The shared dialog's input box is switched to masked entry and cleared,
                        ' so no earlier text shows.
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        ' Masking is turned off again after the dialog closes, because `FrmMsgBox`
                        ' is shared with other prompts.
                        FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                        ' The entered text is trimmed and upper-cased, and compared with the
                        ' upper-cased parameter value. Letter case therefore never matters.
                        If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("OUTSTANDINGPREVDATEDELETEPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
                    End If
                Else
                    If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                        MsgMessage = "Enter the Password for Delete" : MsgTitle = "M.Raman"
                        FrmMsgBox.TxtInput.PasswordChar = "*"
                        FrmMsgBox.TxtInput.Text = ""
                        MsgShow = "3"
                        FrmMsgBox.ShowDialog()
                        FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                        If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("OUTSTANDINGDELETEEDITPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
                    End If
                End If
                Dim Flag As Boolean = False : Dim DelReason As String = ""
                ' As with the date change, a cancelled or short reason stops the delete before any
                ' update.
                DelReason = InputBox("Delete Reason", "M.Raman", "")
                If Len(Trim(DelReason)) < 10 Then MsgBox("Reason Minimum 10 Letters") : Exit Sub
                ' Sets `de='Y'` with the date, staff code and time, plus the reason. `Transfered`
                ' is cleared. The row is matched with the same seven-field key as the flagged-row
                ' check.
                MySql = "Update Collection  set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',dedated='" & Format(Now, "dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                Dim TmpDaybook As String

                ' `OutStanding` is marked deleted only after the `Collection` update reports
                ' success. The grid is refreshed only when both succeed.
                If SKCREATE(MySql, conset.TranCon) = True Then
                    TmpDaybook = "Update OutStanding set Transfered='',DelReason='" & Replace(Trim(DelReason), "'", "''") & "',de='Y',dedated='" & Format(Now, "dd/MMM/yyyy") & "',DeStaff=" & Val(Trim(frmSKSUNMAIN.lblusercode.Text)) & ",DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and YearControl='" & Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                    " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                    " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' "
                    If SKCREATE(TmpDaybook, conset.TranCon) = True Then Flag = True
                End If
                If Flag = True Then
                    CmdView_Click(CmdView, SKClick)
                Else
                    MsgBox("Fail")
                End If
            End If
        ElseIf e.KeyCode = Keys.E Then
            ' E edits the selected receipt: the same guards as delete, then the entry fields are
            ' loaded from the row.
            If Val(Trim(frmSKSUNMAIN.lblusercode.Text)) = 0 Then MsgBox("Invalid User") : Exit Sub
            If SKAccess("SK20", Val(Trim(frmSKSUNMAIN.lblusercode.Text))) = False Then MsgBox("You are not Authorised") : Exit Sub
            MySql = "select * from Collection C where refno=" & Val(DataView("RefNo", DataView.CurrentRow.Index).Value) & " and RecIssNo=" & Val(DataView("RecIssNo", DataView.CurrentRow.Index).Value) & " and Branch=" & Val(DataView("Branch", DataView.CurrentRow.Index).Value) & " and reciss='R' and YearControl='" & _
                      Trim(DataView("YearControl", DataView.CurrentRow.Index).Value) & "' and RDate='" & Format(DataView("RDate", DataView.CurrentRow.Index).Value, "dd/MMM/yyyy") & "'" & _
                     " and cashcountercode='" & Trim(DataView("CashCounterCode", DataView.CurrentRow.Index).Value) & "'" & _
                     " and node_id='" & Trim(DataView("Node_Id", DataView.CurrentRow.Index).Value) & "' and isnull(bckup,'')='Y'"
            If GetRecord(MySql, conset.TranCon) Then MsgBox("Not Allow Edit") : Exit Sub
            ' The listed `compcode` values must also enter the delete/edit password, checked the
            ' same case-insensitive way as for delete.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
                MsgMessage = "Enter the Password" : MsgTitle = "M.Raman"
                FrmMsgBox.TxtInput.PasswordChar = "*"
                FrmMsgBox.TxtInput.Text = ""
                MsgShow = "3"
                FrmMsgBox.ShowDialog()
                FrmMsgBox.TxtInput.PasswordChar = vbNullChar
                If Not UCase(Trim(MsgReturn)) = UCase(SKPARAMCONTROL("OUTSTANDINGDELETEEDITPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub
            End If

            Dim DataV As DataGridView = DataView
            ' The add handler runs first. Everything after it then fills the fields from the
            ' current row, so these values take the place of whatever the add handler leaves in
            ' the fields.
            CmdAdd_Click(CmdAdd, SKClick)
            ' The key of the receipt being edited is kept in these variables, and the lookups
            ' below build their SQL from them. `ERecIssNo` and `EReceiptNo` both take `RecIssNo`.
            ERecIssNo = Val(DataV("RecIssNo", DataV.CurrentRow.Index).Value)
            EReceiptNo = Val(DataV("RecIssNo", DataV.CurrentRow.Index).Value)
            ERefNo = Val(DataV("RefNo", DataV.CurrentRow.Index).Value)
            EYearControl = Trim(DataV("YearControl", DataV.CurrentRow.Index).Value)
            ERDate = Format(DataV("RDate", DataV.CurrentRow.Index).Value, "dd/MMM/yyyy")
            TxtChqNo.Text = Trim(DataV("ChqNo", DataV.CurrentRow.Index).Value & "")
            TxtRemarks.Text = Trim(DataV("Remarks", DataV.CurrentRow.Index).Value & "")
            TxtCardDet.Text = Trim(DataV("Remarks1", DataV.CurrentRow.Index).Value & "")
            ' Maps the stored bill type to the collection mode: `CREC` to cash, `RREC` to credit
            ' card, `BREC` to cheque and `OREC` to online. Any other value falls back to cash.
            If UCase(Trim(DataV("BType", DataV.CurrentRow.Index).Value & "")) = "CREC" Then
                CboColl.Text = "CASH"
            ElseIf UCase(Trim(DataV("BType", DataV.CurrentRow.Index).Value & "")) = "RREC" Then
                CboColl.Text = "CREDITCARD"
            ElseIf UCase(Trim(DataV("BType", DataV.CurrentRow.Index).Value & "")) = "BREC" Then
                CboColl.Text = "CHEQUE"
            ElseIf UCase(Trim(DataV("BType", DataV.CurrentRow.Index).Value & "")) = "OREC" Then
                CboColl.Text = "ONLINE"
            Else
                CboColl.Text = "CASH"
            End If
            ' The cheque date is only set when the cell has a value, so a receipt without one
            ' keeps whatever the picker already shows.
            If Not Trim(DataV("ChqDate", DataV.CurrentRow.Index).Value & "") = "" Then DtpChqdate.Text = Format(DataV("ChqDate", DataV.CurrentRow.Index).Value, "dd/MMM/yyyy")
            DtpTranDate.Value = Format(DataV("RDate", DataV.CurrentRow.Index).Value, "dd/MMM/yyyy")
            ' Combo texts follow the pattern "name`code". The lookups below take the code back out
            ' with `Mid` after the backtick. For example, "MAIN`3" gives `InStr` 5, and `Mid` from
            ' position 6 returns "3".
            CboBranch.Text = Trim(DataV("BranchName", DataV.CurrentRow.Index).Value) & "`" & Val(DataV("Branch", DataV.CurrentRow.Index).Value & "")
            ' The project list is reloaded with only the row's project code, so a successful load
            ' leaves exactly one item, which is selected next.
            cboProject = FillComboBox(cboProject, "select ProjectName Name,ProjectCode Code from Project with (nolock) where projectcode=" & Val(DataV("ProjectCode", DataV.CurrentRow.Index).Value & "") & " Order By ProjectCode", MainCon, "")
            ' If the project lookup returns no rows, the edit stops here and `EntMode` is not set.
            If cboProject.Items.Count > 0 Then cboProject.Text = cboProject.Items(0) Else MsgBox("Project Name Empty") : Exit Sub
            ' `EntMode` is set to 2 before the party combo's key handler runs, so that handler
            ' sees the form in this mode.
            EntMode = 2
            CmbParty.Text = Trim(DataV("CusName", DataV.CurrentRow.Index).Value) & "`" & Val(DataV("CusCode", DataV.CurrentRow.Index).Value & "")
            ' Runs the party combo's key handler with `E1`, loading the party's details from the
            ' text set on the line above.
            CmbParty_KeyDown(CmbParty, E1)
            ' Sums the non-deleted `Outstanding` rows of this receipt, grouped by `OthersAcCode`.
            ' Only the first group returned is read.
            MySql = "Select Sum(TDS) TDS,sum(Others) Others,OthersACCode,(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.OthersACCode) OtherAcName,Sum(Discount) Discount  from Outstanding D where isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & EYearControl & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " group by OthersAcCode "
            RsData = SKDATA(MySql, conset.TranCon)
            If RsData.Read = True Then
                ' Zero sums leave the TDS, discount and others boxes unchanged, so only non-zero
                ' values are filled in.
                If Not Val(RsData("Tds") & "") = 0 Then TxtTDS.Text = Format(Val(RsData("Tds") & ""), "0.00")
                If Not Val(RsData("Discount") & "") = 0 Then TxtDiscount.Text = Format(Val(RsData("Discount") & ""), "0.00")
                If Not Val(RsData("Others") & "") = 0 Then TxtOthers.Text = Format(Val(RsData("Others") & ""), "0.00")
                CboOthers.Text = Trim(RsData("OtherAcName") & "") & "`" & Val(Trim(RsData("OthersAcCode") & ""))
            End If
            RsData.Close()
            DtpTranDate.Checked = True
            ' Reads one non-deleted `Collection` row of the receipt with flag C, Q, R or O. The
            ' bank name is looked up through `BankMaster` on the row's `CusCode`, skipping banks
            ' marked inactive.
            MySql = "Select top 1 CashCounterReport,BillDate,CusCode,(Select top 1 BankName from " & MAINDB & ".Dbo.BankMaster with (nolock) where BankAcCode=D.Cuscode and isnull(Active,'')<>'N') CusName  from Collection D where isnull(de,'')<>'Y' and RecIssNo=" & ERecIssNo & " and RefNo=" & ERefNo & " and YearControl='" & EYearControl & "' and RDate='" & ERDate & "' and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) & " and flag in('C','Q','R','O')  "
            RsData = SKDATA(MySql, conset.TranCon)
            If RsData.Read = True Then
                CboBank.Text = Trim(RsData("CusName") & "") & "`" & Val(Trim(RsData("CusCode") & ""))
                ' A blank `BillDate` unchecks the transaction-date picker, which was checked just
                ' before this lookup.
                If Trim(RsData("BillDate") & "") = "" Then DtpTranDate.Checked = False
                ' `CashCounterReport` 'N' overrides the mode chosen from the bill type and shows
                ' petty cash instead.
                If UCase(Trim(RsData("CashCounterReport") & "")) = "N" Then
                    CboColl.Text = "PETTYCASH"
                End If
            End If
            RsData.Close()
            ' `EAmount` takes the amount box's value after all the loading above, giving the
            ' amount as it stood when editing began.
            EAmount = Val(TxtAmount.Text)
            TxtAmount.Focus()
            DataV = Nothing
        End If
    End Sub

#End Region

End Class
