' Prints and exports the sales report held in the Msf grid and handles the grid's keys. Ctrl+P
' asks whether to print on a laser printer: Yes sends the grid to the grid's own print preview,
' and No runs Dot80Print. Dot80Print writes a fixed-width text file, calling CompanyHead for the
' first page and again after every page break, then copies the file to the printer through a batch
' file. F4 saves the grid as an .xls file and opens it in Excel.
Option Strict Off
Option Explicit On
Partial Public Class FrmSalesReportSalesManWise
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region "Printing"
    ''' <summary>
    ''' Writes the page heading to file number 1, which must already be open. The caller is
    ''' Dot80Print. Row 0 of Msf supplies the column captions, and each is padded to the same width
    ''' as the data fields, so captions line up with their values.
    ''' </summary>
    Private Sub CompanyHead()
        Dim Str(20) As String
        Dim Titl As String
        Dim Utl() As String
        Dim I As Integer
        Dim J As Integer
        Dim K As Double
        Titl = ""
        I = 0 : J = 0
        ' These escape-prefixed printer control codes go before the title. The page heading lines
        ' are not added to Dot80Print's line count J.
        PrintLine(1, Chr(27) & Chr(67) & Chr(71))
        PrintLine(1, Chr(27) & Chr(18))
        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
        PrintLine(1, Chr(27) & Chr(106) & Chr(180))
        PrintLine(1, Chr(27) & Chr(106) & Chr(90))
        PrintLine(1, Chr(27) & Chr(106) & Chr(90))

        Titl = "SALES REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        PrintLine(1, Chr(27) & Chr(18) & Trim(Titl))
        Titl = "Date: " & Now.ToString
        PrintLine(1, Chr(27) & Chr(18) & Titl)

        PrintLine(1, Chr(27) & Chr(15)) 'Shift to Conde Print
        ' LSet left-aligns and RSet right-aligns within the given width, and both truncate longer
        ' text. The ten widths add up to 135 characters per line. Grid columns 1, 2 and 5 are not
        ' printed.
        Str(0) = LSet(Msf.Item(0, 3), 6)
        Str(1) = LSet(Msf.Item(0, 4), 26)

        Str(2) = RSet(Msf.Item(0, 6), 11)
        Str(3) = RSet(Msf.Item(0, 7), 14)
        Str(4) = RSet(Msf.Item(0, 8), 14)
        Str(5) = RSet(Msf.Item(0, 9), 14)
        Str(6) = RSet(Msf.Item(0, 10), 10)

        Str(7) = RSet(Msf.Item(0, 11), 14)
        Str(8) = RSet(Msf.Item(0, 12), 12)
        Str(9) = RSet(Msf.Item(0, 13), 14)

        Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"

        PrintLine(1, Titl)
        PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3) & Str(4) & Str(5) & Str(6) & Str(7) & Str(8) & Str(9))
        Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, Titl)
    End Sub



    Private Sub Dot80Print()
        Dim Str1 As String
        Dim Titl As String
        Dim Str(20) As String
        Dim Utl() As String
        Dim I As Integer
        Dim J As Integer
        Dim K As Double

        Titl = ""
        Str1 = ""
        I = 0 : J = 0
        ' The report file is recreated on each print because OpenMode.Output overwrites it.
        FileOpen(1, conset.SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

        CompanyHead()

        K = 0 : Dim K1 As Double = 0 : Dim K2 As Double = 0


        With Msf
            For I = 1 To .Rows.Count - 1
                ' J counts the body lines written since the last heading, including separator
                ' rules. Once 57 lines have been written, the next row first gets a form feed
                ' (Chr(12)) and a fresh heading.
                If J > 56 Then
                    PrintLine(1, Chr(12))
                    CompanyHead()
                    J = 0
                End If

                ' Data starts at row 1 because row 0 holds the captions. Appending "" turns an
                ' empty cell into an empty string before padding.
                Str(0) = LSet(.Item(I, 3) & "", 6)
                Str(1) = LSet(.Item(I, 4) & "", 26)
                ' A value of zero prints as blank, and so does non-numeric text, because Val
                ' returns 0 for it. For example, 12.5 in column 7 becomes "12.500", right-aligned
                ' in 14 characters.
                Str(2) = RSet(IIf(Val(.Item(I, 6) & "") = 0, "", Format(Val(.Item(I, 6) & ""), "0.0")), 11)
                Str(3) = RSet(IIf(Val(.Item(I, 7) & "") = 0, "", Format(Val(.Item(I, 7) & ""), "0.000")), 14)
                Str(4) = RSet(IIf(Val(.Item(I, 8) & "") = 0, "", Format(Val(.Item(I, 8) & ""), "0.000")), 14)
                Str(5) = RSet(IIf(Val(.Item(I, 9) & "") = 0, "", Format(Val(.Item(I, 9) & ""), "0.00")), 14)
                Str(6) = RSet(IIf(Val(.Item(I, 10) & "") = 0, "", Format(Val(.Item(I, 10) & ""), "0.00")), 10)
                Str(7) = RSet(IIf(Val(.Item(I, 11) & "") = 0, "", Format(Val(.Item(I, 11) & ""), "0.00")), 14)
                Str(8) = RSet(IIf(Val(.Item(I, 12) & "") = 0, "", Format(Val(.Item(I, 12) & ""), "0.00")), 12)
                Str(9) = RSet(IIf(Val(.Item(I, 13) & "") = 0, "", Format(Val(.Item(I, 13) & ""), "0.00")), 14)

                PrintLine(1, Str(0) & Str(1) & Str(2) & Str(3) & Str(4) & Str(5) & Str(6) & Str(7) & Str(8) & Str(9))

                J = J + 1


                ' The code in column 0 decides whether a dashed rule follows the row. Codes 0, 2,
                ' 3, 4, 6, 9, 10, 11, 14, 15, 16, 19, 20, 21, 24, 25 and 9999 get a rule, which
                ' adds one to J. Codes 1 and 7, and any other value, print no rule.
                If Val(.Item(I, 0)) = 0 Or Val(.Item(I, 0)) = 6 Or Val(.Item(I, 0)) = 11 Or Val(.Item(I, 0)) = 16 Or Val(.Item(I, 0)) = 21 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                ElseIf Val(.Item(I, 0)) = 1 Or Val(.Item(I, 0)) = 7 Then
                ElseIf Val(.Item(I, 0)) = 2 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                ElseIf Val(.Item(I, 0)) = 3 Or Val(.Item(I, 0)) = 9 Or Val(.Item(I, 0)) = 14 Or Val(.Item(I, 0)) = 19 Or Val(.Item(I, 0)) = 24 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                ElseIf Val(.Item(I, 0)) = 4 Or Val(.Item(I, 0)) = 10 Or Val(.Item(I, 0)) = 15 Or Val(.Item(I, 0)) = 20 Or Val(.Item(I, 0)) = 25 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                ElseIf Val(.Item(I, 0)) = 6 Then
                ElseIf Val(.Item(I, 0)) = 7 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                ElseIf Val(.Item(I, 0)) = 9999 Then
                    Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
                    PrintLine(1, Titl)
                    J = J + 1
                Else
                End If

            Next
        End With

        Titl = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, Titl)
        ' The closing form feed ejects the last page. The file must be closed before the batch
        ' file reads it.
        PrintLine(1, ControlChars.FormFeed)
        FileClose(1)

        ' The batch file is written only when it does not already exist. An existing StkReport.Bat
        ' is reused unchanged. The batch file types the report to the printer device and exits.
        If Dir(conset.SKCurDir & "\StkReport.Bat", FileAttribute.Normal) = "" Then
            FileOpen(1, conset.SKCurDir & "\StkReport.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
            PrintLine(1, "type """ & conset.SKCurDir & "\StkReport.txt""" & ">" & "Prn")
            PrintLine(1, "Exit")
            FileClose(1)
        End If

        ' Shell does not wait for the batch file to finish, so "Print Over" can appear before
        ' printing has finished.
        Shell("""" & conset.SKCurDir & "\StkReport.Bat""", AppWinStyle.MinimizedFocus)
        MsgBox("Print Over", MsgBoxStyle.OkOnly)

    End Sub
#End Region

    Private Sub Msf_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        ' The modifier test uses equality, so only Ctrl alone with P matches. Ctrl+Shift+P does
        ' nothing here.
        If e.KeyCode = System.Windows.Forms.Keys.P And e.Modifiers = System.Windows.Forms.Keys.Control Then
            Dim Ch As String
            Ch = ""
            Ch = "SALES REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            If MsgBox("Do You Want Lazer Print", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "R.Anand") = MsgBoxResult.Yes Then
                ' The margins are set on the grid's own PrintDocument settings object. Setting the
                ' local variable to Nothing afterwards only drops the reference, so the changes
                ' remain for PrintGrid. PageSettings margins are in hundredths of an inch.
                Dim AppPrevDoc As System.Drawing.Printing.PrintDocument = Msf.PrintParameters.PrintDocument
                Dim AppPrevDocPageSetup As System.Drawing.Printing.PageSettings = AppPrevDoc.DefaultPageSettings
                AppPrevDocPageSetup.Landscape = False
                AppPrevDocPageSetup.Margins.Left = 50
                AppPrevDocPageSetup.Margins.Top = 100
                AppPrevDocPageSetup.Margins.Bottom = 100
                AppPrevDocPageSetup.Margins.Right = 10
                AppPrevDocPageSetup = Nothing
                ' The flags show the page setup, print and preview dialogs and scale the grid to
                ' the page width. The header uses the same title text as CompanyHead. In the
                ' footer, {0} and {1} are filled with the page number and the page count.
                Msf.PrintGrid("SALESREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Ch, "" & vbTab & vbTab & "Page {0} of {1}")
            Else
                Call Dot80Print()
            End If
        ElseIf e.KeyCode = System.Windows.Forms.Keys.F4 Then
            Dim SaveFile As New SaveFileDialog
            Dim FileName As String = ""
            SaveFile.Filter = "(*.xls)|*.xls"
            If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = SaveFile.FileName
            End If
            SaveFile.Dispose()
            ' An empty name means the dialog was cancelled, so nothing is saved.
            If Trim(FileName) = "" Then
                MsgBox("InValid File", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' IncludeFixedCells writes the caption row into the workbook as well.
            Msf.SaveExcel(FileName, "SALESREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim xlApp As Object
            ' The workbook file is already written at this point. If StartExcel returns Nothing,
            ' the file stays on disk and only the opening in Excel is skipped. The Excel calls are
            ' late bound, which Option Strict Off permits.
            xlApp = StartExcel() : If xlApp Is Nothing Then MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical) : Exit Sub
            xlApp.Workbooks.Open(FileName)
            xlApp.Visible = True
        End If
    End Sub

    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        ' Marking every keystroke as handled stops typed characters from reaching the grid.
        ' Shortcuts still work because KeyDown runs first.
        e.Handled = True
    End Sub
    Private Sub Msf_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Leave
        ' Clears the help text when focus leaves the grid.
        LblHelp.Text = ""
    End Sub

End Class
