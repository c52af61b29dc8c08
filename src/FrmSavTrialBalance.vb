' Prints or exports the trial balance held in the LstReport list view. Ctrl+P offers two print
' paths: a graphical one, where SKPrint raises PrintPage once per page, and a plain-text one,
' where rows are written to a text file with CompanyHead page headings and a batch file sends that
' file to the printer. F4 exports the list to Excel through resChanger. Both print paths share the
' page and line counters, and the graphical path also keeps per-page and running totals plus a
' resume row, which KeyDown must reset before each print starts. A timer ends the application when
' the main form's from date is later than its to date.
Imports System.Drawing.Printing
Partial Public Class FrmSavTrialBalance
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Page number printed in every heading; KeyDown sets it to zero, and each PrintPage call or
    ''' CompanyHead call adds one.
    ''' </summary>
    Private PagNo As Integer
    Private PrintName As String
    ''' <summary>
    ''' Line position on the current page, shared by both print paths; the graphical path multiplies
    ''' it by 20 to get the vertical drawing offset.
    ''' </summary>
    Private LineCount As Integer
    ''' <summary>
    ''' Per-page total of column 2, cleared after each page's "Current Page Total" line; the
    ''' matching CTotAmt keeps the running total across pages.
    ''' </summary>
    Private CAmt As Double
    Private CWt As Double
    Private CTotAmt As Double
    Private CTotWt As Double
    ''' <summary>
    ''' The D fields mirror the C fields for columns 3 and 5.
    ''' </summary>
    Private DAmt As Double
    Private DWt As Double
    Private DTotAmt As Double
    Private DTotWt As Double
    ''' <summary>
    ''' Index of the first list row for the next PrintPage call, so a multi-page print resumes where
    ''' the previous page stopped.
    ''' </summary>
    Private Currow As Integer
    ''' <summary>
    ''' Left-margin padding put before every table line in the graphical print, built from the
    ''' margin the user enters.
    ''' </summary>
    Private spaceL As String

    ''' <summary>
    ''' Each call draws one page: company heading, column headings, then rows from Currow onward.
    ''' When a page fills, it stores the next row in Currow, prints page and running totals, and
    ''' sets HasMorePages so the framework calls it again. The heading lines run from 0 up to 6
    ''' lines, depending on which address fields are blank.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim strPrn As String
        Dim strPrnH As String
        Dim i As Integer = 0
        With LstReport
            PagNo += 1
            LineCount = 0
            e.Graphics.DrawString(Trim(conset.COM) & " SAVINGS", Label9.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            If Not Trim(conset.add1) = "" Then
                e.Graphics.DrawString(Trim(conset.add1), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Not Trim(conset.add2) = "" Then
                e.Graphics.DrawString(Trim(conset.add2), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Not Trim(conset.area) = "" Then
                e.Graphics.DrawString(Trim(conset.area), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Not Trim(conset.city) = "" Then
                e.Graphics.DrawString(Trim(conset.city), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Not Trim(conset.phone) = "" Then
                e.Graphics.DrawString(Trim(conset.phone), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If

            ' The title is pushed right with 45 spaces, because all layout here is done with
            ' padded strings rather than measured coordinates.
            e.Graphics.DrawString(Space(45) & "TRIAL BALANCE", Label9.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            e.Graphics.DrawString("DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo, CmdOk.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            strPrnH = ""
            strPrnH = spaceL & strPrnH & LSet(lstReport.Columns.Item(1).Text, 55)
            strPrnH = strPrnH & Space(1) & RSet(lstReport.Columns.Item(2).Text, 14)
            strPrnH = strPrnH & Space(1) & RSet(lstReport.Columns.Item(3).Text, 14)
            strPrnH = strPrnH & Space(1) & RSet(lstReport.Columns.Item(4).Text, 10)
            strPrnH = strPrnH & Space(1) & RSet(lstReport.Columns.Item(5).Text, 10)

            strPrn = "--------------------------------------------------------------------------------------------------------------"
            e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            e.Graphics.DrawString(strPrnH, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            For i = Currow To .Items.Count - 1
                strPrnH = ""
                strPrnH = spaceL & strPrnH & LSet(.Items.Item(i).SubItems(1).Text, 55)

                strPrnH = strPrnH & Space(1) & RSet(.Items.Item(i).SubItems(2).Text, 14)
                strPrnH = strPrnH & Space(1) & RSet(.Items.Item(i).SubItems(3).Text, 14)
                strPrnH = strPrnH & Space(1) & RSet(.Items.Item(i).SubItems(4).Text, 10)
                strPrnH = strPrnH & Space(1) & RSet(.Items.Item(i).SubItems(5).Text, 10)
                e.Graphics.DrawString(strPrnH, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
                ' Only rows whose first column reads as a nonzero number add to the totals. Val
                ' turns non-numeric text into 0, so heading or blank rows are printed but not
                ' summed.
                If Not Val(.Items.Item(i).SubItems(0).Text) = 0 Then
                    CAmt = CAmt + Val(.Items.Item(i).SubItems(2).Text)
                    CWt = CWt + Val(.Items.Item(i).SubItems(4).Text)
                    CTotAmt = CTotAmt + Val(.Items.Item(i).SubItems(2).Text)
                    CTotWt = CTotWt + Val(.Items.Item(i).SubItems(4).Text)

                    DAmt = DAmt + Val(.Items.Item(i).SubItems(3).Text)
                    DWt = DWt + Val(.Items.Item(i).SubItems(5).Text)
                    DTotAmt = DTotAmt + Val(.Items.Item(i).SubItems(3).Text)
                    DTotWt = DTotWt + Val(.Items.Item(i).SubItems(5).Text)
                End If
                ' The check runs after the row is drawn and counted, so Currow = i + 1 makes the
                ' next page start at the following row without repeating or skipping one.
                If LineCount > 50 Then
                    Currow = i + 1
                    e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    strPrnH = ""
                    strPrnH = spaceL & strPrnH & LSet("Current Page Total", 55)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(CAmt), "0.00"), 14)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)
                    e.Graphics.DrawString(strPrnH, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    ' Page totals are cleared here but the running totals are kept, so the next
                    ' page's "Running Page Total" includes every page so far.
                    CAmt = 0
                    CWt = 0
                    DAmt = 0
                    DWt = 0
                    e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    strPrnH = ""
                    strPrnH = spaceL & strPrnH & LSet("Running Page Total", 55)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(CTotAmt), "0.00"), 14)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(DTotAmt), "0.00"), 14)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(CTotWt), "0.000"), 10)
                    strPrnH = strPrnH & Space(1) & RSet(Format(Val(DTotWt), "0.000"), 10)
                    e.Graphics.DrawString(strPrnH, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1
                    e.HasMorePages = True
                    ' Leaving here keeps the rest of the loop for the next PrintPage call, which
                    ' starts again at Currow.
                    Exit Sub
                End If
            Next
            ' Reached only when all remaining rows fit on this page; it prints the last page total
            ' and omits a running-total line.
            e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            strPrnH = ""
            strPrnH = spaceL & strPrnH & LSet("Current Page Total", 55)
            strPrnH = strPrnH & Space(1) & RSet(Format(Val(CAmt), "0.00"), 14)
            strPrnH = strPrnH & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
            strPrnH = strPrnH & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
            strPrnH = strPrnH & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)
            e.Graphics.DrawString(strPrnH, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            CAmt = 0
            CWt = 0
            DAmt = 0
            DWt = 0
            ' Running totals are cleared after the last page, so a later print starts from zero
            ' even without KeyDown's reset.
            CTotAmt = 0
            CTotWt = 0
            DTotAmt = 0
            DTotWt = 0
            e.Graphics.DrawString(strPrn, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            strPrnH = ""
            e.HasMorePages = False
        End With
    End Sub
    ''' <summary>
    ''' Ctrl+P prints and F4 exports the list. In both Yes/No prompts for printing, the default
    ''' button is No, so pressing Enter for the print type picks the plain-text path.
    ''' </summary>
    Private Sub LstReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstReport.KeyDown
        Dim CmdSts As Boolean
        Dim i As Integer = 0
        Dim strarr(20) As String
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PagNo = 0
            With LstReport
                If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                        CmdSts = True
                        ' The margin is clamped to 0 through 100 spaces: "-5" gives 0, "250" gives
                        ' 100, and text that is not a number gives 0 through Val.
                        spaceL = Space(CInt(Math.Min(Math.Max(Val(InputBox("How Many Space in Left Margin", "LANTALOR", "0")), 0), 100)))
                        ' Cancelling the dialog leaves before the counters are reset or anything
                        ' prints.
                        If SKPrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                        PrintName = SKPrintDialog.PrinterSettings.PrinterName
                        SKPrint.PrinterSettings.PrinterName = PrintName
                        SKPrint.PrinterSettings.Copies = 1
                        ' These resets must come before Print because PrintPage only adds to the
                        ' totals and resumes from Currow, so values left from an earlier print
                        ' would carry over.
                        Currow = 0
                        CAmt = 0
                        CWt = 0
                        CTotAmt = 0
                        CTotWt = 0
                        DAmt = 0
                        DWt = 0
                        DTotAmt = 0
                        DTotWt = 0


                        ' Print raises PrintPage repeatedly until a call leaves HasMorePages
                        ' False.
                        SKPrint.Print()
                    Else
                        CmdSts = False
                        ' File number 1 stays open until FileClose below, and CompanyHead writes
                        ' to it by that number, so CompanyHead may only be called while this file
                        ' is open.
                        FileOpen(1, conset.SKCurDir & "\SKDay.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                        CompanyHead()
                        Dim strPrn As String = ""
                        ' Column 0 adds nothing. Columns 1 to 5 give 20 + 4 × (1 + 14) = 80
                        ' characters, the width of the dashed lines. A space is added only when
                        ' the text so far is not blank after trimming, so a blank column-1 value
                        ' gets no space before column 2.
                        For i = 0 To 5
                            If Not Trim(strPrn) = "" Then
                                strPrn = strPrn & Space(1)
                            End If
                            If i = 1 Then
                                strPrn = strPrn & LSet(.Columns(i).Text, 20)
                            ElseIf i = 2 Then
                                strPrn = strPrn & RSet(.Columns(i).Text, 14)
                            ElseIf i = 3 Then
                                strPrn = strPrn & RSet(.Columns(i).Text, 14)
                            ElseIf i = 4 Then
                                strPrn = strPrn & RSet(.Columns(i).Text, 14)
                            ElseIf i = 5 Then
                                strPrn = strPrn & RSet(.Columns(i).Text, 14)
                            End If
                        Next
                        PrintLine(1, "--------------------------------------------------------------------------------")
                        PrintLine(1, ChrW(&H12) & strPrn)
                        PrintLine(1, "--------------------------------------------------------------------------------")
                        ' CompanyHead leaves LineCount at 12 when all address lines are filled;
                        ' these three header lines bring it to 15.
                        LineCount = LineCount + 3
                        For p = 0 To .Items.Count - 1
                            For i = 0 To 5
                                strarr(i) = ""
                            Next
                            ' The row's sub-items are copied into strarr so the same layout loop
                            ' also serves the totals line; a row with fewer than six sub-items
                            ' would fail here.
                            For i = 0 To 5
                                strarr(i) = .Items.Item(p).SubItems(i).Text
                            Next

                            strPrn = ""
                            For i = 0 To 5
                                If Not Trim(strPrn) = "" Then
                                    strPrn = strPrn & Space(1)
                                End If
                                If i = 1 Then
                                    strPrn = strPrn & LSet(strarr(i), 20)
                                ElseIf i = 2 Then
                                    strPrn = strPrn & RSet(strarr(i), 14)
                                ElseIf i = 3 Then
                                    strPrn = strPrn & RSet(strarr(i), 14)
                                ElseIf i = 4 Then
                                    strPrn = strPrn & RSet(strarr(i), 14)
                                ElseIf i = 5 Then
                                    strPrn = strPrn & RSet(strarr(i), 14)
                                End If
                            Next
                            PrintLine(1, ChrW(&H12) & strPrn)
                            LineCount = LineCount + 1
                            ' From 15 heading lines, this check is reached after 56 rows, and the
                            ' heading block is then written again straight into the same file.
                            If LineCount > 70 Then
                                CompanyHead()
                                strPrn = ""
                                For i = 0 To 5
                                    If Not Trim(strPrn) = "" Then
                                        strPrn = strPrn & Space(1)
                                    End If
                                    If i = 1 Then
                                        strPrn = strPrn & LSet(.Columns(i).Text, 20)
                                    ElseIf i = 2 Then
                                        strPrn = strPrn & RSet(.Columns(i).Text, 14)
                                    ElseIf i = 3 Then
                                        strPrn = strPrn & RSet(.Columns(i).Text, 14)
                                    ElseIf i = 4 Then
                                        strPrn = strPrn & RSet(.Columns(i).Text, 14)
                                    ElseIf i = 5 Then
                                        strPrn = strPrn & RSet(.Columns(i).Text, 14)
                                    End If
                                Next
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                PrintLine(1, ChrW(&H12) & strPrn)
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                LineCount = LineCount + 3
                            End If
                        Next
                        PrintLine(1, "--------------------------------------------------------------------------------")

                        For i = 0 To 5
                            strarr(i) = ""
                        Next
                        ' The totals line takes its figures from the form's total text boxes
                        ' rather than summing the list, so it shows whatever those boxes hold.
                        strarr(1) = "Total"
                        strarr(2) = TxtCurRAmt.Text
                        strarr(3) = TxtCurIAmt.Text
                        strarr(4) = TxtCurRWt.Text
                        strarr(5) = TxtCurIWt.Text
                        strPrn = ""
                        For i = 0 To 5
                            If Not Trim(strPrn) = "" Then
                                strPrn = strPrn & Space(1)
                            End If
                            If i = 1 Then
                                strPrn = strPrn & LSet(strarr(i), 20)
                            ElseIf i = 2 Then
                                strPrn = strPrn & RSet(strarr(i), 14)
                            ElseIf i = 3 Then
                                strPrn = strPrn & RSet(strarr(i), 14)
                            ElseIf i = 4 Then
                                strPrn = strPrn & RSet(strarr(i), 14)
                            ElseIf i = 5 Then
                                strPrn = strPrn & RSet(strarr(i), 14)
                            End If
                        Next
                        PrintLine(1, ChrW(&H12) & strPrn)
                        PrintLine(1, "--------------------------------------------------------------------------------")
                        ' A final control character is written after the closing rule, before the
                        ' file is closed so the batch file reads the complete text.
                        PrintLine(1, ChrW(&HC))
                        FileClose(1)
                        ' The batch file is written only when missing. An existing SKDay.Bat is
                        ' reused as it is, with whatever path it already contains.
                        If Dir(conset.SKCurDir & "\SKDay.Bat", FileAttribute.Normal) = "" Then
                            FileOpen(1, conset.SKCurDir & "\SKDay.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                            ' The batch file types the text file to the Prn device, which sends
                            ' the raw text and control characters to the printer.
                            PrintLine(1, "type """ & conset.SKCurDir & "\SKDAY.txt"">Prn")
                            PrintLine(1, "Exit")
                            FileClose(1)
                        End If
                        ' Shell runs the batch file minimized and returns without waiting, so this
                        ' handler ends before printing finishes.
                        Shell("""" & conset.SKCurDir & "\SKDay.Bat""", AppWinStyle.MinimizedFocus, False)
                    End If
                End If

            End With

        ElseIf e.KeyCode = Keys.F4 Then
            ' Answering No, the default, exports without colour; either export shows a message
            ' based on the Boolean result from resChanger.
            If MsgBox("With Color", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "S.Solsatro") = MsgBoxResult.No Then
                If resChanger.ListViewToExcel(LstReport) Then
                    MsgBox("Expot Over", MsgBoxStyle.OkOnly)
                Else
                    MsgBox("Export Failure", MsgBoxStyle.OkOnly)
                End If
            Else
                If resChanger.ListViewToExcelColor(LstReport) Then
                    MsgBox("Expot Over", MsgBoxStyle.OkOnly)
                Else
                    MsgBox("Export Failure", MsgBoxStyle.OkOnly)
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Writes the plain-text page heading to file 1: control-character prefixes, company name, any
    ''' address lines that are not blank, title and date range with the page number. It sets
    ''' LineCount from 1, so each heading restarts the line count. With all five address lines, it
    ''' writes 12 lines and leaves LineCount at 12.
    ''' </summary>
    Private Sub CompanyHead()
        PagNo = PagNo + 1
        PrintLine(1, ChrW(27) & "CR")
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, ChrW(27) & ChrW(14) & conset.COM & " SAVINGS")
        LineCount = LineCount + 1
        If Not Trim(conset.add1) = "" Then
            PrintLine(1, ChrW(27) & ChrW(18) & conset.add1)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.add2) = "" Then
            PrintLine(1, ChrW(27) & ChrW(18) & conset.add2)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.area) = "" Then
            PrintLine(1, ChrW(27) & ChrW(18) & conset.area)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.city) = "" Then
            PrintLine(1, ChrW(27) & ChrW(18) & conset.city)
            LineCount = LineCount + 1
        End If
        If Not Trim(conset.phone) = "" Then
            PrintLine(1, ChrW(27) & ChrW(18) & conset.phone)
            LineCount = LineCount + 1
        End If
        PrintLine(1, ChrW(27) & ChrW(14) & "TRIAL BALANCE REPORT ")
        PrintLine(1, "")
        PrintLine(1, ChrW(27) & ChrW(18) & "DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo)
        PrintLine(1, "")
        ' The title, two blank lines and the date line are added together as 4 after they are
        ' written.
        LineCount = LineCount + 4
    End Sub
    ''' <summary>
    ''' On each tick, if the main form's from date is after its to date, the timer stops so no
    ''' second message appears, the message is shown, and End stops the whole application.
    ''' </summary>
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then
            SkTimer.Enabled = False
            MsgBox("License Expired")
            End
        End If
    End Sub
End Class
