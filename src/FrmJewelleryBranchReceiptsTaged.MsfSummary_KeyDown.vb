' Handles keys pressed on the summary grid, which lists tag rows with SubProName, TagId, Pieces,
' GrsWeight and RateID columns. Ctrl+P either sends the grid to the grid control's own print with
' a page setup dialog, or writes a plain text report with printer escape codes and sends it to Prn
' through a batch file. F4 saves the grid as an .xls file and opens it in Excel. Escape clears the
' lot combo, resets the DataFind and EntMode fields and re-runs the party combo's key handler.
Imports C1.Win.C1FlexGrid
Partial Public Class FrmJewelleryBranchReceiptsTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False by Escape together with EntMode = 1 before the party combo handler runs again.
    ''' </summary>
    Dim DataFind As Boolean
    Dim EntMode As Integer

    Private Sub MsfSummary_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfSummary.KeyDown
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            ' Answering No falls through to the text report path below.
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "J.Sample") = MsgBoxResult.Yes Then
                MsfSummary.PrintGrid("STOCKINWARDREPORT", PrintGridFlags.ShowPageSetupDialog, "Plus Report - " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " -" + Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
                Exit Sub
            End If
            Dim Str1_Renamed As String
            Dim Str2_Renamed As String
            Dim StrArr_Renamed(5) As String
            Dim I As Integer
            Dim TotPcs As Double
            Dim TotWt As Double
            I = 0
            ' File number 1 is opened for output, so each print replaces the previous
            ' StkReport.txt.
            FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
            Try
            Str1_Renamed = ""
            Str2_Renamed = ""
            Str1_Renamed = "STOCK INWARD REPORT"
            PrintLine(1, Chr(27) & "! " & Trim(Str1_Renamed) + Chr(27) & "!" & Chr(1))
            Str1_Renamed = "Date: " + Format(DtpFrDate.Value, "dd/MM/yyyy") + " - " + Format(DtpToDate.Value, "dd/MM/yyyy") + " : " + Now.ToLongTimeString
            PrintLine(1, Chr(27) & "!" & Chr(14) & Str1_Renamed)
            PrintLine(1, "")
            TotPcs = 0
            TotWt = 0
            ' Stops at Rows.Count - 2, so the last grid row is left out of grouping and totals and
            ' printed on its own after the loop.
            For I = 1 To MsfSummary.Rows.Count - 2
                ' Starts a new group whenever the trimmed, uppercased SubProName differs from the
                ' previous group's, so rows must already be sorted by SubProName to keep each
                ' group together.
                If UCase(Trim(Str2_Renamed)) <> UCase(Trim(MsfSummary.Item(I, "SubProName") & "")) Then
                    If I = 1 Then
                        Str1_Renamed = "----------------------------------------------"
                        PrintLine(1, Str1_Renamed)
                        PrintLine(1, "")
                    End If
                    ' Closes the previous group with its subtotal before the new header is
                    ' printed, then zeroes the running totals.
                    If Val(TotPcs) <> 0 Or Val(TotWt) <> 0 Then
                        StrArr_Renamed(0) = LSet("TOTAL", 20)
                        StrArr_Renamed(1) = RSet(Format(Val(TotPcs), "0.0"), 10)
                        StrArr_Renamed(2) = RSet(Format(Val(TotWt), "0.000"), 14)
                        Str1_Renamed = "----------------------------------------------"
                        PrintLine(1, Str1_Renamed)
                        PrintLine(1, Chr(27) + "!" + Chr(14) + StrArr_Renamed(0) + StrArr_Renamed(1) + StrArr_Renamed(2))
                        Str1_Renamed = "----------------------------------------------"
                        PrintLine(1, Str1_Renamed)
                        TotPcs = 0
                        TotWt = 0
                        PrintLine(1, "")
                    End If
                    Str2_Renamed = UCase(Trim(MsfSummary.Item(I, "SubProName") & ""))
                    ' Columns are padded to widths 20, 10 and 14; for example 3 pieces becomes
                    ' RSet("3.0", 10), that is seven spaces followed by 3.0.
                    StrArr_Renamed(0) = LSet("TAG_NO", 20)
                    StrArr_Renamed(1) = RSet("PIECES", 10)
                    StrArr_Renamed(2) = RSet("WEIGHT/RATE", 14)
                    PrintLine(1, Trim(Str2_Renamed))
                    Str1_Renamed = "----------------------------------------------"
                    PrintLine(1, Str1_Renamed)

                    PrintLine(1, Chr(27) + "!" + Chr(14) + StrArr_Renamed(0) + StrArr_Renamed(1) + StrArr_Renamed(2))
                    Str1_Renamed = "----------------------------------------------"
                    PrintLine(1, Str1_Renamed)
                End If
                StrArr_Renamed(0) = LSet(Trim(MsfSummary.Item(I, "TagId") & ""), 20)
                StrArr_Renamed(1) = RSet(Format(Val(Trim(MsfSummary.Item(I, "Pieces") & "")), "0.0"), 10)
                StrArr_Renamed(2) = RSet(Format(Val(Trim(MsfSummary.Item(I, "GrsWeight") & "")), "0.000"), 14)
                ' Rows with zero weight show RateID in the weight column instead. Only the gross
                ' weight is added to TotWt.
                If Val(StrArr_Renamed(2)) = 0 Then
                    StrArr_Renamed(2) = RSet(Format(Val(Trim(MsfSummary.Item(I, "RateID") & "")), "0.000"), 14)
                End If
                ' Adds the pieces value after one-decimal formatting, so the total matches the
                ' printed figures.
                TotPcs = TotPcs + Val(StrArr_Renamed(1))
                ' Weight is rounded to three decimals before adding; for example 2.34567 prints as
                ' 2.346, and 2.346 is what is added to the group total.
                TotWt = TotWt + Val(Format(Val(Trim(MsfSummary.Item(I, "GrsWeight") & "")), "0.000"))
                PrintLine(1, Chr(27) + "!" + Chr(14) + StrArr_Renamed(0) + StrArr_Renamed(1) + StrArr_Renamed(2))
            Next
            ' Prints the subtotal of the final group, which the group change check never reaches.
            If Val(TotPcs) <> 0 Or Val(TotWt) <> 0 Then
                StrArr_Renamed(0) = LSet("TOTAL", 20)
                StrArr_Renamed(1) = RSet(Format(Val(TotPcs), "0.0"), 10)
                StrArr_Renamed(2) = RSet(Format(Val(TotWt), "0.000"), 14)
                Str1_Renamed = "----------------------------------------------"
                PrintLine(1, Str1_Renamed)

                PrintLine(1, Chr(27) + "!" + Chr(14) + StrArr_Renamed(0) + StrArr_Renamed(1) + StrArr_Renamed(2))
                Str1_Renamed = "----------------------------------------------"
                PrintLine(1, Str1_Renamed)
                TotPcs = 0
                TotWt = 0
            End If
            StrArr_Renamed(0) = LSet(Trim(MsfSummary.Item(I, "TagId")), 20)
            StrArr_Renamed(1) = RSet(Format(Val(Trim(MsfSummary.Item(I, "Pieces") & "")), "0.0"), 10)
            StrArr_Renamed(2) = RSet(Format(Val(Trim(MsfSummary.Item(I, "GrsWeight") & "")), "0.000"), 14)
            If Val(StrArr_Renamed(2)) = 0 Then
                StrArr_Renamed(2) = RSet(Format(Val(Trim(MsfSummary.Item(I, "RateID") & "")), "0.000"), 14)
            End If
            PrintLine(1, Chr(27) + "!" + Chr(14) + StrArr_Renamed(0) + StrArr_Renamed(1) + StrArr_Renamed(2))
            Str1_Renamed = "----------------------------------------------"
            PrintLine(1, Str1_Renamed)
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, Chr(27) + Chr(105))
            Finally
                ' Closes file 1 even if reading a grid cell throws, so the handle is released and
                ' can be reused for the batch file.
                FileClose(1)
            End Try

            ' The batch file is written only when missing; an existing StkReport.Bat is reused
            ' unchanged.
            If Dir(SKCurDir & "\StkReport.Bat") = "" Then
                FileOpen(1, SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, OpenShare.Default, Len(1))
                PrintLine(1, "type """ & SKCurDir & "\StkReport.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell returns without waiting, so "Print Over" appears once the batch has started,
            ' not when printing ends.
            Shell("""" & SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus)
            MsgBox("Print Over")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sf As New SaveFileDialog
            Dim strt As String = ""
            sf.Filter = "(*.xls)|*.xls"
            If sf.ShowDialog() = DialogResult.OK Then
                strt = sf.FileName
            End If
            sf.Dispose()
            ' A cancelled dialog leaves strt empty, which ends here without saving.
            If Trim(strt) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            Dim xlApp As Object
            ' The file is saved before Excel is checked, so it exists even if Excel cannot be
            ' started.
            MsfSummary.SaveExcel(strt, "STOCKINWARDREPORT", FileFlags.IncludeFixedCells)
            xlApp = StartExcel()
            ' StartExcel returning Nothing is taken to mean Excel is not available.
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' Late-bound call on the Excel object, so a bad member name only fails at run
                ' time.
                xlApp.Workbooks.Open(strt)
                xlApp.Visible = True
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            ' Re-runs the party combo's KeyDown handler with E1 as its event arguments, after the
            ' lot list has been emptied.
            CmbPartyP_KeyDown(CmbPartyP, E1)
        End If
    End Sub

End Class
