' Handles the Day Abstruct form's buttons and keys. The View button calls NewView. Enter moves
' focus from the from-date to the to-date, then enables and focuses View. On the grid Msf, Ctrl+P
' prints, F4 exports to Excel and Ctrl+F searches the current column. The print title is built
' from the checked branches and the date range, and it is kept in the shared field StrStr. The
' last search text is kept in StrFind, so it carries over between searches.
Partial Public Class FrmDayAbstruct
    Inherits System.Windows.Forms.Form

    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        NewView()
    End Sub

    ''' <summary>
    ''' Str is late-bound, so any object with a backcolor property works. Pattern 1 gives Aqua and
    ''' every other value gives White.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpToDate.Focus()
        End If
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter on the to-date is what enables View here, before it gets focus.
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim ctrlf As Integer
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not count as a print request.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then ctrlf = 1 Else ctrlf = 0
        If ctrlf = 1 Then
            Dim Pd As Printing.PrintDocument
            Dim Ps As String
            Dim TBranch As String
            Dim X As Integer
            StrStr = ""
            'Branch filter
            TBranch = ""
            If CboBranch.CheckedItems.Count = 0 Then
            Else
                With CboBranch
                    For X = 0 To .Items.Count - 1
                        ' Each checked item contributes the text before its first backtick plus a
                        ' comma, so "12`Main" adds "12,".
                        If (.Items(X).Checked = True) Then TBranch = TBranch + Trim(Mid(.Items(X).Text, 1, InStr(Trim(.Items(X).Text), "`") - 1)) & ","
                    Next
                End With
            End If
            If Trim(TBranch) = "" Then
            Else
                If Trim(TBranch) = "0" Then
                Else
                    ' A trailing comma is cut off and the prefix is added, so "12,15," becomes "
                    ' Branch : 12,15".
                    If Mid(Trim(TBranch), Len(Trim(TBranch)), 1) = "," Then
                        TBranch = Mid(RTrim(TBranch), 1, Len(RTrim(TBranch)) - 1)
                        TBranch = " Branch : " + TBranch
                    Else
                    End If
                End If
            End If
            ' With no branch checked, the title reads ALL BRANCH.
            If Trim(TBranch) = "" Then TBranch = "ALL BRANCH"
            Ps = ""
            Pd = Msf.PrintParameters.PrintDocument
            With Pd.DefaultPageSettings
                ' Only these company codes get a landscape page and the row of signature captions
                ' in Ps. They also get a 300 bottom margin, in hundredths of an inch, which leaves
                ' room for signatures.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    Ps = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                    .Landscape = True
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                Else
                    .Landscape = False
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 100
                End If
            End With
            StrStr = "Day Abstruct [" + TBranch + "]  Date " + Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ReSetMsfReport(1)
            ' In the footer, Ps comes before two tabs and the page counter. PrintGrid fills {0}
            ' and {1} with the page number and the page count.
            Msf.PrintGrid("DAYABSTRACT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, StrStr, Ps & vbTab & vbTab & "Page {0} of {1}")
            ' ReSetMsfReport(1) before PrintGrid and ReSetMsfReport(0) after it wrap the print, so
            ' the grid returns to its normal state once the dialogs close.
            ReSetMsfReport(0)
        ElseIf e.KeyCode = Keys.F4 Then
            Dim CDF As New SaveFileDialog
            Dim Fpath As String = ""
            CDF.Filter = "(*.xls)|*.xls"
            If CDF.ShowDialog = Windows.Forms.DialogResult.OK Then
                Fpath = CDF.FileName
            End If
            CDF.Dispose()
            ' A cancelled save dialog leaves Fpath empty, so the export stops before anything is
            ' written.
            If Trim(Fpath) = "" Then
                MsgBox("InValid File", MsgBoxStyle.Critical, "J.Doe")
                Exit Sub
            End If
            ' The file, fixed header cells included, is written before Excel is checked, so it
            ' stays on disk even when Excel cannot start.
            Msf.SaveExcel(Fpath, "DAYABSTRACTREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            Dim XL As Object
            XL = StartExcel()
            If XL Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed " & _
                        "on this machine.", MsgBoxStyle.Critical, "J.Doe")
                Exit Sub
            End If
            ' XL is late-bound, so Workbooks and Visible are resolved at run time.
            XL.Workbooks.Open(Fpath)
            XL.Visible = True
        ElseIf e.KeyCode = Keys.F And e.Modifiers = Keys.Control Then
            With Msf
                Dim r As Integer
                r = 0
                ' The previous search text is offered as the default.
                StrFind = InputBox("Find What ", "J.Doe", StrFind)
                Dim Loc As Boolean
                Loc = False
                ' The search starts one row below the current row and only looks in the current
                ' column. It is a case-insensitive substring match, so "abc" finds "xABCx".
                Dim r0 As Integer = .Row + 1
                Do
                    For r = r0 To .Rows.Count - 1
                        If InStr(UCase(Trim(.Item(r, .Col) & "")), UCase(Trim(StrFind))) > 0 Then
                            Loc = True
                            .Row = r
                            .Col = .Col
                            .Focus()
                            Exit Sub
                        End If
                    Next
                    If Loc = False Then
                        ' Answering Yes restarts the scan from row 0, and answering No ends the
                        ' search with the selection unchanged.
                        If MsgBox("No Record Found as Below the Line of " & .Row & "." & vbCrLf & "Are You Check from the Begining", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.Doe") = vbYes Then
                            .Row = 0 : r0 = 0
                        Else
                            Exit Do
                        End If
                    Else
                        Exit Do
                    End If
                Loop
            End With
        End If

    End Sub
End Class
