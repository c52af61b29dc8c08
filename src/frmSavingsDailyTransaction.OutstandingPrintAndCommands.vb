' Prints the MsfReport grid as a fixed-width text report and handles this form's buttons, keys and
' timers. SavOutStandingPrint writes the grid to SKSavName.txt on file number 1, calls
' CompanyHeadSum for each page's letterhead, and then runs a batch file that copies the text file
' to Prn. PagNo, LineCount and file number 1 are shared between SavOutStandingPrint and the header
' routines, so a header routine may only be called while file 1 is open. The other handlers check
' the branch selection, move focus when Enter is pressed, minimize the form on exit, refresh the
' user and clock labels, and end the program on the expiry check.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmSavingsDailyTransaction
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid row 0 holds the column captions and rows 1 onward hold data. Each printed line is built
    ''' from eight columns: three left-aligned with LSet and five right-aligned with RSet, padded or
    ''' cut to 11, 14, 10, 10, 10, 10, 14 and 10 characters. With six single-space gaps this gives
    ''' 95 characters after the leading control character.
    ''' </summary>
    Private Sub SavOutStandingPrint()
        Dim i As Integer = 0
        Dim Strval(20) As String
        Dim str As String
        ' PagNo is reset so that the first CompanyHeadSum call prints page 1. The running amount
        ' and weight totals are cleared here and again after the loop.
        PagNo = 0
        With MsfReport
            camt = 0 : CWt = 0 : CTotAmt = 0 : CTotWt = 0
            DAmt = 0 : DWt = 0 : DTotAmt = 0 : DTotWt = 0
            ' Output mode truncates any earlier SKSavName.txt, so each run prints only this
            ' report.
            FileOpen(1, SKCurDir & "\SKSavName.txt", OpenMode.Output, OpenAccess.Write, , Len(1))

            Call CompanyHeadSum()
            str = ""
            str = str & LSet(.Item(0, 0), 11)
            str = str & Space(1) & LSet(.Item(0, 1), 14)
            str = str & Space(1) & LSet(.Item(0, 2), 10)
            str = str & Space(1) & RSet(.Item(0, 3), 10)
            str = str & Space(1) & RSet(.Item(0, 4), 10)
            str = str & Space(1) & RSet(.Item(0, 5), 10)
            str = str & Space(1) & RSet(.Item(0, 6), 14)
            str = str & RSet(.Item(0, 7), 10)
            PrintLine(1, "-----------------------------------------------------------------------------------------------")
            PrintLine(1, Chr(17) & str)
            PrintLine(1, "-----------------------------------------------------------------------------------------------")
            ' The header block adds three lines to the LineCount that CompanyHeadSum left. With
            ' all five address fields filled, CompanyHeadSum leaves 10, so the count here becomes
            ' 13.
            LineCount = LineCount + 3
            For i = 1 To .Rows.Count - 1
                ' A row whose first cell trims to "TOTAL" in any letter case gets a rule line
                ' above it and another below it.
                If UCase(Trim(.Item(i, 0))) = "TOTAL" Then
                    PrintLine(1, "-----------------------------------------------------------------------------------------------")
                    LineCount = LineCount + 1
                End If
                str = ""
                str = str & LSet(.Item(i, 0), 11)
                str = str & Space(1) & LSet(.Item(i, 1), 14)
                str = str & Space(1) & LSet(.Item(i, 2), 10)
                str = str & Space(1) & RSet(.Item(i, 3), 10)
                str = str & Space(1) & RSet(.Item(i, 4), 10)
                str = str & Space(1) & RSet(.Item(i, 5), 10)
                str = str & Space(1) & RSet(.Item(i, 6), 14)
                str = str & RSet(.Item(i, 7), 10)
                PrintLine(1, Chr(17) & str)
                LineCount = LineCount + 1
                ' The page breaks once more than 60 lines are counted. Starting from 13 with no
                ' TOTAL rows, that happens after the 48th data row. The break prints a closing
                ' rule and a form feed (Chr(12)), then a fresh letterhead and column header.
                If LineCount > 60 Then
                    PrintLine(1, "-----------------------------------------------------------------------------------------------")
                    PrintLine(1, Chr(12))
                    Call CompanyHeadSum()
                    str = ""
                    str = str & LSet(.Item(0, 0), 11)
                    str = str & Space(1) & LSet(.Item(0, 1), 14)
                    str = str & Space(1) & LSet(.Item(0, 2), 10)
                    str = str & Space(1) & RSet(.Item(0, 3), 10)
                    str = str & Space(1) & RSet(.Item(0, 4), 10)
                    str = str & Space(1) & RSet(.Item(0, 5), 10)
                    str = str & Space(1) & RSet(.Item(0, 6), 14)
                    str = str & RSet(.Item(0, 7), 10)
                    PrintLine(1, "-----------------------------------------------------------------------------------------------")
                    PrintLine(1, Chr(17) & str)
                    PrintLine(1, "-----------------------------------------------------------------------------------------------")
                    LineCount = LineCount + 3
                End If

                ' This closing rule is written after the page-break check. If a TOTAL row triggers
                ' a break, the rule is printed under the new page's column header.
                If UCase(Trim(.Item(i, 0))) = "TOTAL" Then
                    PrintLine(1, "-----------------------------------------------------------------------------------------------")
                    LineCount = LineCount + 1
                End If
            Next
            PrintLine(1, "-----------------------------------------------------------------------------------------------")
            PrintLine(1, Chr(12))
            str = ""
            CTotAmt = 0 : CTotWt = 0
            DTotAmt = 0 : DTotWt = 0
            ' The text file must be closed before the batch file reuses file number 1 and before
            ' the printing copy reads the text file.
            FileClose(1)
            ' The batch file is written only when it does not exist yet; an existing SKSavName.Bat
            ' is run as it is. It types the text file to Prn and then exits.
            If Dir(SKCurDir & "\SKSavName.Bat", FileAttribute.Normal) = "" Then
                FileOpen(1, SKCurDir & "\SKSavName.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\SKSavName.txt"">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell starts the batch file and returns without waiting for printing to finish.
            Shell("""" & SKCurDir & "\SKSavName.Bat""", AppWinStyle.MinimizedFocus)
        End With
    End Sub
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' Branch offices must check at least one branch before the report runs; head office can
        ' run it with none checked.
        If HeadOffice = False And CboBranch.CheckedItems.Count = 0 Then MsgBox("Invalid Branch Selection") : CboBranch.Focus() : Exit Sub
        Call SavOutStanding()
    End Sub
    Private Sub CmdOk_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmdOk.KeyDown
        ' Enter on the OK button runs the same path as a click, passing the key arguments as the
        ' event arguments.
        If e.KeyCode = Keys.Enter Then CmdOk_Click(CmdOk, e)
    End Sub
    ''' <summary>
    ''' Enter moves focus from the from-date to the to-date and then to OK, so the form can be
    ''' filled without a mouse.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CmdOk.Focus()
    End Sub
    ''' <summary>
    ''' Prints the same letterhead as CompanyHeadSum but with a different leading escape sequence, a
    ''' detail title and a "From … To" date line. It resets LineCount to 1 and counts every line it
    ''' prints, skipping address lines that are blank after trimming.
    ''' </summary>
    Private Sub CompanyHead()
        PagNo = PagNo + 1
        PrintLine(1, Chr(27) & "CR")
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & conset.COM & " SAVINGS")
        LineCount = LineCount + 1
        If Not Trim(conset.add1) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add1) : LineCount = LineCount + 1
        If Not Trim(conset.add2) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add2) : LineCount = LineCount + 1
        If Not Trim(conset.area) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.area) : LineCount = LineCount + 1
        If Not Trim(conset.city) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.city) : LineCount = LineCount + 1
        If Not Trim(conset.phone) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.phone) : LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "OutStanding Detail REPORT")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "DATE From " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " To " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & "           Page : " & PagNo)
        LineCount = LineCount + 1
    End Sub
    ''' <summary>
    ''' Advances PagNo and restarts LineCount for a new page. It needs file number 1 open. Its final
    ''' LineCount ranges from 5 with no address lines to 10 with all five.
    ''' </summary>
    Private Sub CompanyHeadSum()
        PagNo = PagNo + 1
        PrintLine(1, Chr(27) & "CG")
        LineCount = 1
        PrintLine(1, "@")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & conset.COM & " SAVINGS")
        LineCount = LineCount + 1
        If Not Trim(conset.add1) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add1) : LineCount = LineCount + 1
        If Not Trim(conset.add2) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.add2) : LineCount = LineCount + 1
        If Not Trim(conset.area) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.area) : LineCount = LineCount + 1
        If Not Trim(conset.city) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.city) : LineCount = LineCount + 1
        If Not Trim(conset.phone) = "" Then PrintLine(1, Chr(27) & Chr(18) & conset.phone) : LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "Abstruct Report")
        LineCount = LineCount + 1
        PrintLine(1, Chr(27) & Chr(14) & "DATE " & Format(DtpFrDate.Value.ToString("dd/MMM/yyyy"), "") & " - " & Format(DtpToDate.Value.ToString("dd/MMM/yyyy"), "") & " Page : " & PagNo)
        LineCount = LineCount + 1
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The form is minimized rather than closed, and MainForm's picture is shown again.
        MainForm.Picture1.Visible = True : Me.WindowState = FormWindowState.Minimized : MainForm.ViewSet() : MainForm.ViewSet()
    End Sub
    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboBranch.SelectedIndexChanged

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The interval is set on every tick, so after the first tick the labels refresh every 100
        ' ms, whatever the designer value was.
        Timer1.Interval = 100
        LblUserName.Text = UserName
        LblUserName.Refresh()
        LblDateTime.Text = Format(Now.Date, "dd/MMM/yyyy") & "     " & System.DateTime.Now.ToLongTimeString
        LblDateTime.Refresh()
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only if it is attached with AddHandler. It
    ''' resets the control's colour to white through BackColorSk.
    ''' </summary>
    Private Sub LstAll_Leave(ByVal sender As Object, ByVal e As EventArgs)
        Call BackColorSk(sender, 0)
    End Sub
    Private Sub LstAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub SkTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkTimer.Tick
        ' If MainForm's from-date is later than its to-date, the timer is stopped before the
        ' message box so the message appears only once, and End then terminates the whole
        ' application.
        If MainForm.DtpFrDate.Value > MainForm.DtpToDate.Value Then SkTimer.Enabled = False : MsgBox("License Expired") : End
    End Sub
    ''' <summary>
    ''' Sets BackColor through late binding, so any object passed in must expose that property at
    ''' run time. Pattern 1 gives aqua and any other value gives white.
    ''' </summary>
    Public Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then Str.backcolor = Color.Aqua Else Str.backcolor = Color.White
    End Sub
    Private Sub MsfReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfReport.Click
    End Sub
    Private Sub CboScheme_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CboScheme.SelectedIndexChanged
    End Sub
End Class
