' Prints the trial balance held in LstReport, either as drawn pages through the SKPrint print
' document or as a plain text file with printer control characters that a batch file sends to Prn,
' and exports the list to Excel on F4. The module-level counters and totals are shared state: the
' Ctrl+P handler resets them, then SKPrint_PrintPage reads and advances them over several page
' events. Currow carries the resume position from one page to the next. CompanyHead writes to file
' number 1, so that file must already be open.
Imports System.Data.Sql
Partial Public Class FrmFinalAc
    Inherits System.Windows.Forms.Form

#Region "Variables"
    ''' <summary>
    ''' Page number shown in each header; incremented by every PrintPage call and every CompanyHead
    ''' call, and set to 0 when Ctrl+P starts a job.
    ''' </summary>
    Dim PagNo As Integer
    Dim PrintName As String
    ''' <summary>
    ''' Lines used on the current page; in PrintPage the y position of each string is LineCount *
    ''' 20, and in the text route it decides when to feed a new page.
    ''' </summary>
    Dim LineCount As Integer
    ''' <summary>
    ''' Current-page sums (CAmt, CWt, DAmt, DWt) are cleared after each page total; the CTot/DTot
    ''' running sums are kept across pages and cleared only after the last page.
    ''' </summary>
    Dim CAmt As Double
    Dim CWt As Double
    Dim CTotAmt As Double
    Dim CTotWt As Double
    Dim DAmt As Double
    Dim DWt As Double
    Dim DTotAmt As Double
    Dim DTotWt As Double
    ''' <summary>
    ''' Index of the first list item to draw on the next PrintPage call, so a continued page resumes
    ''' where the last one stopped.
    ''' </summary>
    Dim Currow As Integer
    ''' <summary>
    ''' Left margin of 0 to 100 spaces put before every heading, row and total line of the graphic
    ''' printout.
    ''' </summary>
    Dim spaceL As String
#End Region
    ''' <summary>
    ''' Exit minimizes this form instead of closing it, so its state is kept, and shows MainForm's
    ''' Picture1 again.
    ''' </summary>
    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub

    Private Sub CboProject_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboProject.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboProject_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboProject.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 fills CboProject from projects whose Active flag is not 'N'; ISNULL turns a
                ' null flag into an empty string, so projects with no flag are listed too.
                CboProject = FillListView(CboProject, 550, "select ProjectName Name,ProjectCode Code from Project with (nolock) where isnull(Active,'')<>'N'  Order By ProjectCode", MainCon, "ALL")
            Case Keys.Enter
                CboBranch.Focus()
        End Select
    End Sub




    ''' <summary>
    ''' The print framework raises this once per page until HasMorePages is False. Each call draws
    ''' the header and column heading, then rows from Currow on. With all five address lines the
    ''' rows start at LineCount 11, and the break test after the 40th row sees 51 &gt; 50; with no
    ''' address lines they start at 6, so 45 rows fit on a page.
    ''' </summary>
    Private Sub SKPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SKPrint.PrintPage
        Dim Col As Integer
        Dim PrnStr As String
        Dim UlStr As String


        With LstReport
            PagNo = PagNo + 1
            LineCount = 0

            ' LineCount is 0 here, so the company line is drawn at the top edge; each later line
            ' is 20 units further down.
            e.Graphics.DrawString(Trim(COM) + " SAVINGS", Label9.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            If Trim(add1) <> "" Then
                e.Graphics.DrawString(Trim(add1), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Trim(add2) <> "" Then
                e.Graphics.DrawString(Trim(add2), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Trim(area) <> "" Then
                e.Graphics.DrawString(Trim(area), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Trim(city) <> "" Then
                e.Graphics.DrawString(Trim(city), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            If Trim(phone) <> "" Then
                e.Graphics.DrawString(Trim(phone), CmdOk.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1
            End If
            e.Graphics.DrawString(Space(45) + "TRIAL BALANCE", Label9.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1
            e.Graphics.DrawString("DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo, CmdOk.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1

            PrnStr = ""
            ' Heading row: column 0 is not printed; column 1 is padded or cut to 55 characters,
            ' columns 2 and 3 are right-aligned in 14, columns 4 and 5 in 10, with one space
            ' between each.
            PrnStr = spaceL & PrnStr & LSet(.Columns.Item(1).Text, 55)
            PrnStr = PrnStr & Space(1) & RSet(.Columns.Item(2).Text, 14)
            PrnStr = PrnStr & Space(1) & RSet(.Columns.Item(3).Text, 14)
            PrnStr = PrnStr & Space(1) & RSet(.Columns.Item(4).Text, 10)
            PrnStr = PrnStr & Space(1) & RSet(.Columns.Item(5).Text, 10)

            UlStr = "--------------------------------------------------------------------------------------------------------------"
            e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1

            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1


            e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1


            ' Starting at Currow instead of 0 keeps rows that were printed on earlier pages from
            ' being drawn again.
            For Col = Currow To .Items.Count - 1
                PrnStr = ""
                PrnStr = spaceL & PrnStr & LSet(.Items(Col).SubItems(1).Text, 55)
                PrnStr = PrnStr & Space(1) & RSet(.Items(Col).SubItems(2).Text, 14)
                PrnStr = PrnStr & Space(1) & RSet(.Items(Col).SubItems(3).Text, 14)
                PrnStr = PrnStr & Space(1) & RSet(.Items(Col).SubItems(4).Text, 10)
                PrnStr = PrnStr & Space(1) & RSet(.Items(Col).SubItems(5).Text, 10)

                e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                LineCount = LineCount + 1

                ' A row is added to the totals only if Val of its column 0 is nonzero, so a blank
                ' or non-numeric column 0 gives 0 and the row is drawn but not summed. Column 2
                ' feeds the C amount, 3 the D amount, 4 the C weight and 5 the D weight.
                If Val(.Items(Col).SubItems(0).Text) <> 0 Then
                    CAmt = CAmt + Val(.Items(Col).SubItems(2).Text)
                    CWt = CWt + Val(.Items(Col).SubItems(4).Text)

                    CTotAmt = CTotAmt + Val(.Items(Col).SubItems(2).Text)
                    CTotWt = CTotWt + Val(.Items(Col).SubItems(4).Text)

                    DAmt = DAmt + Val(.Items(Col).SubItems(3).Text)
                    DWt = DWt + Val(.Items(Col).SubItems(5).Text)

                    DTotAmt = DTotAmt + Val(.Items(Col).SubItems(3).Text)
                    DTotWt = DTotWt + Val(.Items(Col).SubItems(5).Text)
                End If

                ' Page break: the row just drawn pushed LineCount past 50.
                If LineCount > 50 Then
                    ' Col has already been drawn and summed, so the next page must start at Col +
                    ' 1 or that row would be printed and counted twice.
                    Currow = Col + 1
                    e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1

                    PrnStr = ""
                    PrnStr = spaceL & PrnStr & LSet("Current Page Total", 55)
                    ' Totals are printed in the same column order as the data: C amount, D amount,
                    ' C weight, D weight, with amounts to two decimals and weights to three.
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(CAmt), "0.00"), 14)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)

                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1

                    ' Only the page sums are cleared here; the running sums carry on into the next
                    ' page.
                    CAmt = 0
                    CWt = 0

                    DAmt = 0
                    DWt = 0

                    e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1

                    PrnStr = ""
                    PrnStr = spaceL & PrnStr & LSet("Running Page Total", 55)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(CTotAmt), "0.00"), 14)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(DTotAmt), "0.00"), 14)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(CTotWt), "0.000"), 10)
                    PrnStr = PrnStr & Space(1) & RSet(Format(Val(DTotWt), "0.000"), 10)

                    e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1

                    e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
                    LineCount = LineCount + 1

                    ' Ending the call with HasMorePages True makes the framework raise PrintPage
                    ' again for the following page.
                    e.HasMorePages = True
                    Exit Sub
                End If
            Next

            ' Reached only once every remaining row fits on this page, so this is the last page
            ' and gets just a current-page total.
            e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1

            PrnStr = ""
            PrnStr = spaceL & PrnStr & LSet("Current Page Total", 55)
            PrnStr = PrnStr & Space(1) & RSet(Format(Val(CAmt), "0.00"), 14)
            PrnStr = PrnStr & Space(1) & RSet(Format(Val(DAmt), "0.00"), 14)
            PrnStr = PrnStr & Space(1) & RSet(Format(Val(CWt), "0.000"), 10)
            PrnStr = PrnStr & Space(1) & RSet(Format(Val(DWt), "0.000"), 10)


            e.Graphics.DrawString(PrnStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1

            CAmt = 0
            CWt = 0

            DAmt = 0
            DWt = 0

            ' Running totals are cleared here as well as in the Ctrl+P handler, so nothing carries
            ' over into a later job.
            CTotAmt = 0
            CTotWt = 0

            DTotAmt = 0
            DTotWt = 0


            e.Graphics.DrawString(UlStr, TxtAmount.Font, Brushes.Black, 0, LineCount * 20)
            LineCount = LineCount + 1

            PrnStr = ""
            ' False ends the print job after this page.
            e.HasMorePages = False

        End With
    End Sub
    ''' <summary>
    ''' Ctrl+P prints after confirmation: answering Yes to the laser prompt (its default button is
    ''' No) uses SKPrint, and No writes the text-file report. F4 exports to Excel.
    ''' </summary>
    Private Sub LstReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstReport.KeyDown
        Dim ColCnt, PrnCnt As Integer
        ' Only slots 0 to 5 are used, one for each list column.
        Dim EntryText(20) As String
        Dim Prt As Boolean
        Dim prnstr As String
        Select Case e.KeyCode
            Case Keys.P
                If e.Modifiers = Keys.Control Then
                    PagNo = 0
                    With LstReport
                        If MsgBox("Do You Want Print", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                                Prt = True
                                ' The margin input goes through Val and is clamped to 0..100
                                ' before CInt, so "abc" and "-3" give 0 spaces and "150" gives
                                ' 100.
                                spaceL = Space(CInt(Math.Min(Math.Max(Val(InputBox("How Many Space in Left Margin", "PRINTSETUP", "0")), 0), 100)))
                                ' Cancelling the printer dialog leaves before any counter is reset
                                ' or anything is printed.
                                If SKPrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                                PrintName = SKPrintDialog.PrinterSettings.PrinterName
                                SKPrint.PrinterSettings.PrinterName = PrintName
                                SKPrint.PrinterSettings.Copies = 1

                                ' These resets must come before Print, because PrintPage resumes
                                ' at Currow and adds onto the totals.
                                Currow = 0

                                CAmt = 0
                                CWt = 0

                                CTotAmt = 0
                                CTotWt = 0

                                DAmt = 0
                                DWt = 0

                                DTotAmt = 0
                                DTotWt = 0

                                SKPrint.Print()
                                Exit Sub
                            Else
                                Prt = False
                                ' Opens file number 1 for output, replacing any earlier SKDay.txt
                                ' in SKCurDir; CompanyHead and every PrintLine below write to this
                                ' number.
                                FileOpen(1, SKCurDir & "\" & "SKDay.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                                Call CompanyHead()


                                prnstr = ""
                                ' Builds the heading from columns 1 to 5; column 0 gives nothing,
                                ' and a separator is added only once prnstr is nonblank, so widths
                                ' 20 + 4 × (1 + 14) make an 80-character line that matches the
                                ' 80-dash rules.
                                ColCnt = 0
                                Do
                                    If Trim(prnstr) <> "" Then prnstr = prnstr + Space(1)
                                    If ColCnt = 1 Then
                                        prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 20)
                                    ElseIf ColCnt = 2 Then
                                        prnstr = prnstr + RSet(.Columns.Item(ColCnt).Text, 14)
                                    ElseIf ColCnt = 3 Then
                                        prnstr = prnstr + RSet(.Columns.Item(ColCnt).Text, 14)
                                    ElseIf ColCnt = 4 Then
                                        prnstr = prnstr + RSet(.Columns.Item(ColCnt).Text, 14)
                                    ElseIf ColCnt = 5 Then
                                        prnstr = prnstr + RSet(.Columns.Item(ColCnt).Text, 14)
                                    End If
                                    ColCnt = ColCnt + 1
                                Loop Until ColCnt > 5
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                PrintLine(1, Chr(18) & prnstr)
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                ' Adds the three heading lines onto the count that CompanyHead
                                ' left.
                                LineCount = LineCount + 3

                                For PrnCnt = 0 To .Items.Count - 1

                                    ' Each item must have at least six subitems, or reading
                                    ' SubItems(5) throws.
                                    ColCnt = 0
                                    Do
                                        EntryText(ColCnt) = ""
                                        ColCnt = ColCnt + 1
                                    Loop Until ColCnt > 5
                                    ColCnt = 0
                                    Do
                                        EntryText(ColCnt) = .Items(PrnCnt).SubItems(ColCnt).Text
                                        ColCnt = ColCnt + 1
                                    Loop Until ColCnt > 5

                                    prnstr = ""
                                    ColCnt = 0
                                    Do
                                        If Trim(prnstr) <> "" Then prnstr = prnstr + Space(1)
                                        If ColCnt = 1 Then
                                            prnstr = prnstr + LSet(EntryText(ColCnt), 20)
                                        ElseIf ColCnt = 2 Then
                                            prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                        ElseIf ColCnt = 3 Then
                                            prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                        ElseIf ColCnt = 4 Then
                                            prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                        ElseIf ColCnt = 5 Then
                                            prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                        End If
                                        ColCnt = ColCnt + 1
                                    Loop Until ColCnt > 5

                                    PrintLine(1, Chr(18) & prnstr)

                                    LineCount = LineCount + 1
                                    ' Past 70 lines a form feed (Chr(12)) starts a new sheet, and
                                    ' the header and column heading are repeated on it.
                                    If LineCount > 70 Then
                                        PrintLine(1, Chr(12))
                                        Call CompanyHead()

                                        prnstr = ""
                                        ColCnt = 0
                                        Do
                                            If Trim(prnstr) <> "" Then prnstr = prnstr + Space(1)
                                            If ColCnt = 1 Then
                                                prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 20)
                                            ElseIf ColCnt = 2 Then
                                                prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 12)
                                            ElseIf ColCnt = 3 Then
                                                prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 12)
                                            ElseIf ColCnt = 4 Then
                                                prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 12)
                                            ElseIf ColCnt = 5 Then
                                                prnstr = prnstr + LSet(.Columns.Item(ColCnt).Text, 12)
                                            End If
                                            ColCnt = ColCnt + 1
                                        Loop Until ColCnt > 5
                                        PrintLine(1, "--------------------------------------------------------------------------------")
                                        PrintLine(1, Chr(18) & prnstr)
                                        PrintLine(1, "--------------------------------------------------------------------------------")

                                        LineCount = LineCount + 3
                                    End If
                                Next
                                ' The closing total line comes from the form's current-total text
                                ' boxes and is not summed from the printed rows.
                                PrintLine(1, "--------------------------------------------------------------------------------")
                                ColCnt = 0
                                Do
                                    EntryText(ColCnt) = ""
                                    ColCnt = ColCnt + 1
                                Loop Until ColCnt > 5
                                EntryText(1) = "Total"
                                EntryText(2) = TxtCurRAmt.Text
                                EntryText(3) = TxtCurIAmt.Text
                                EntryText(4) = TxtCurRWt.Text
                                EntryText(5) = TxtCurIWt.Text

                                prnstr = ""
                                ColCnt = 0
                                Do
                                    If Trim(prnstr) <> "" Then prnstr = prnstr + Space(1)
                                    If ColCnt = 1 Then
                                        prnstr = prnstr + LSet(EntryText(ColCnt), 20)
                                    ElseIf ColCnt = 2 Then
                                        prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                    ElseIf ColCnt = 3 Then
                                        prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                    ElseIf ColCnt = 4 Then
                                        prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                    ElseIf ColCnt = 5 Then
                                        prnstr = prnstr + RSet(EntryText(ColCnt), 14)
                                    End If
                                    ColCnt = ColCnt + 1
                                Loop Until ColCnt > 5

                                PrintLine(1, Chr(18) & prnstr)

                                PrintLine(1, "--------------------------------------------------------------------------------")
                                ' A final form feed ejects the last sheet before the file is
                                ' closed and handed to the batch file.
                                PrintLine(1, Chr(12))
                                FileClose(1)
                                ' The batch file is written only when it does not already exist,
                                ' so an existing SKDay.Bat is run with its current contents.
                                If Dir$(SKCurDir & "\" & "SKDay.Bat", FileAttribute.Normal) = "" Then
                                    FileOpen(1, SKCurDir & "\" & "SKDay.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                                    ' The batch file types SKDAY.txt to the Prn device and then
                                    ' exits.
                                    PrintLine(1, "type """ & SKCurDir & "\" & "SKDAY.txt"">Prn")
                                    PrintLine(1, "Exit")
                                    FileClose(1)
                                End If
                                ' The path is wrapped in quotes so that a SKCurDir containing
                                ' spaces still runs.
                                Shell("""" & SKCurDir & "\" & "SKDay.Bat""")


                            End If
                        End If
                    End With
                End If
            Case Keys.F4
                ' Answering No to the color prompt (its default button) gives the plain export;
                ' Yes gives the color export. Both show a message based on the Boolean result.
                If MsgBox("With Color", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Doe") = MsgBoxResult.No Then
                    If ListViewToExcel(LstReport) = True Then
                        MsgBox("Expot Over")
                    Else
                        MsgBox("Export Failure")
                    End If
                Else
                    If ListViewToExcelColor(LstReport) = True Then
                        MsgBox("Expot Over")
                    Else
                        MsgBox("Export Failure")
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Writes the text-report page header to file number 1, advances PagNo and restarts LineCount.
    ''' With all five address lines the count ends at 1 + 1 + 1 + 5 + 4 = 12, and with none at 7.
    ''' </summary>
    Private Sub CompanyHead()


        PagNo = PagNo + 1

        ' LineCount restarts at 1 because this is the first line of the new page.
        PrintLine(1, Chr(27) & "CR")
        LineCount = 1

        PrintLine(1, "@")
        LineCount = LineCount + 1

        PrintLine(1, Chr(27) & Chr(14) & COM & " SAVINGS")
        LineCount = LineCount + 1

        If Trim(add1) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & add1)
            LineCount = LineCount + 1
        End If
        If Trim(add2) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & add2)
            LineCount = LineCount + 1
        End If
        If Trim(area) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & area)
            LineCount = LineCount + 1
        End If
        If Trim(city) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & city)
            LineCount = LineCount + 1
        End If
        If Trim(phone) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & phone)
            LineCount = LineCount + 1
        End If
        PrintLine(1, Chr(27) & Chr(14) & "TRIAL BALANCE REPORT ")
        PrintLine(1, "")

        PrintLine(1, Chr(27) & Chr(18) & "DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo)
        PrintLine(1, "")
        ' Counts the title line, the date line and the two blank lines together.
        LineCount = LineCount + 4

    End Sub

End Class
