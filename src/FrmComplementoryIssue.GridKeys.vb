' Responds to keys pressed on the Msf grid. Escape sets EntMode to 1, moves focus to CmdAdd and
' hides the grid. Ctrl+P prints the grid under a branch and date-range title through page setup,
' preview and print dialogs. F4 saves the grid as an .xls file and then opens that file in Excel.
Partial Public Class FrmComplementoryIssue
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.Escape Then
            EntMode = 1
            CmdAdd.Focus()
            Msf.Visible = False
        ElseIf e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim ttlstr As String
            ttlstr = "COMPLEMENTORY ISSUE REPORT[" & Trim(conset.DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            Dim pd As System.Drawing.Printing.PrintDocument
            pd = Msf.PrintParameters.PrintDocument
            With pd.DefaultPageSettings
                .Landscape = False
                ' Margins are in hundredths of an inch, so top and bottom of 100 give one inch
                ' each.
                .Margins.Left = 50 '0.5"
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With
            ' The grid fills {0} and {1} with the current page and page count.
            Msf.PrintGrid("COMPLEMENTORYISSUEREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, ttlstr, vbTab & vbTab & "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then

            Dim FilePath As String
            Dim OSave As New SaveFileDialog
            FilePath = ""
            OSave.Filter = "(*.xls)|*.xls"

            If OSave.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilePath = OSave.FileName
            End If
            OSave.Dispose()
            ' A cancelled dialog leaves FilePath empty, so the message appears and nothing is
            ' saved.
            If Trim(FilePath) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' IncludeFixedCells also writes the fixed header rows and columns.
            Msf.SaveExcel(FilePath, "COMPLEMENTORYISSUEREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)

            Dim xlApp As Object
            Try
                ' The catch turns a failed COM creation into Nothing, which the check below
                ' reports; the .xls file is already saved by then.
                xlApp = CreateObject("Excel.Application")
            Catch ex As Exception
                xlApp = Nothing
            End Try
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlApp.Workbooks.Open(FilePath)
            xlApp.Visible = True

        ElseIf e.KeyCode = Keys.D Then
        End If
    End Sub
End Class
