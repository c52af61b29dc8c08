Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid

Partial Public Class FrmCashCounterSummary
    Inherits System.Windows.Forms.Form

    Private Sub MsfDetail_KeyDown(sender As Object, e As KeyEventArgs) Handles MsfDetail.KeyDown
        If e.KeyCode = Keys.Escape Then
            MsfDetail.Visible = False
        ElseIf e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Filename As String
            Dim strHeader As String, strFooter As String
            strHeader = ""
            strFooter = ""
            strHeader = "CASH COUNTER DETAIL  " + Format(DtpFrDate.Value, "dd/MMM/yyyy") + " TO " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            Filename = ""
            Dim ps As PageSettings
            ' ps refers to the grid's print document settings, so the margins set below
            ' (hundredths of an inch) apply to the PrintGrid call.
            ps = MsfDetail.PrintParameters.PrintDocument.DefaultPageSettings
            ps.Landscape = False

            ' compcode is trimmed and upper-cased first, so " srra4" still matches.
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                Filename = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                ps.Margins.Left = 100
                ps.Margins.Top = 100
                ps.Margins.Bottom = 300
                ps.Margins.Right = 100
            Else
                ps.Margins.Left = 50
                ps.Margins.Top = 100
                ps.Margins.Bottom = 100
                ps.Margins.Right = 10
            End If
            ' This only drops the local reference; the settings already made stay on the print
            ' document.
            ps = Nothing
            ' Without a matched code Filename stays empty, so the footer holds just the
            ' tab-separated page count.
            MsfDetail.PrintGrid("CASHCOUNTER", PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPrintDialog Or PrintGridFlags.ShowPageSetupDialog, strHeader, Filename + vbTab + vbTab + "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim stror As New SaveFileDialog
            Dim strfile As String = ""
            stror.Filter = "(*.xls)|*.xls"
            If stror.ShowDialog = Windows.Forms.DialogResult.OK Then
                strfile = stror.FileName
            End If
            stror.Dispose()
            ' A cancelled dialog leaves strfile empty, so nothing is saved.
            If Trim(strfile) = "" Then MsgBox("InValid File") : Exit Sub
            ' IncludeFixedCells writes the header rows too.
            MsfDetail.SaveExcel(strfile, "CASHCOUNTER", FileFlags.IncludeFixedCells)
            Dim xlapp As Object
            xlapp = StartExcel()
            ' When StartExcel returns Nothing the file is already saved but is not opened.
            If xlapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            xlapp.Workbooks.Open(strfile)
            xlapp.Visible = True
        End If
    End Sub
End Class
