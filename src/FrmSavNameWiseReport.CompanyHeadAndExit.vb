' Writes the savings report's page header to file number 1 and handles leaving the form.
' CompanyHead advances the page number and counts each printed line in LineCount, so the report
' code can track how full a page is. Exit minimizes the form and brings back the main form's
' picture.
Imports System.Data.OleDb
Partial Public Class FrmSavNameWiseReport
    Inherits System.Windows.Forms.Form

    Private Sub CompanyHead()
        ' PagNo goes up before anything prints, so it must start at zero for the first page to be
        ' page 1.
        PagNo = PagNo + 1
        PrintLine(1, Chr(27) & "CR")
        ' LineCount restarts at each header. With every address field filled and the date line
        ' printed, it ends at 10.
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & COM & " SAVINGS")
        LineCount = LineCount + 1
        ' Blank fields are skipped and not counted.
        If Trim$(add1) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & add1)
            LineCount = LineCount + 1
        End If
        If Trim$(add2) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & add2)
            LineCount = LineCount + 1
        End If
        If Trim$(area) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & area)
            LineCount = LineCount + 1
        End If
        If Trim$(city) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & city)
            LineCount = LineCount + 1
        End If
        If Trim$(phone) <> "" Then
            PrintLine(1, Chr(27) & Chr(18) & phone)
            LineCount = LineCount + 1
        End If

        PrintLine(1, Chr(27) & Chr(14) & Space(15) & "SavName Wise REPORT")
        LineCount = LineCount + 1
        ' The date range and page number print only when ChkMaster is unchecked.
        If ChkMaster.Checked = False Then
            PrintLine(1, Chr(27) & Chr(14) & "DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           " & "Page : " & PagNo)
            LineCount = LineCount + 1
        End If
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        MainForm.Picture1.Visible = True
        ' The form is minimized, not closed, so its state stays for the next use.
        Me.WindowState = FormWindowState.Minimized
        MainForm.ViewSet()
    End Sub
End Class
