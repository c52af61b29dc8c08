' Handles keyboard movement through the filter controls of a sales report form, reloads the
' sub-product list from the database, and writes a report header. On F1, the sub-product list is
' rebuilt with a SQL query. The query is filtered by the checked metals, the checked products and
' the chosen counter. CompanyHead writes printer control lines, a title and column headings to
' file number 1, taking the headings from row 0 of MsfReport. It relies on the shared StrStr,
' MainCon and DefaultBranchName, and file 1 must already be open when it is called.
Partial Public Class FrmSalesReportWithStockT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter moves to the from-date, Ctrl+A checks every sub-product, Ctrl+R unchecks every one,
    ''' and F1 reloads the list from the database.
    ''' </summary>
    Private Sub LstSubProName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstSubProName.KeyDown
        If e.KeyCode = Keys.Enter Then
            DtpFrDate.Focus()
        ElseIf e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            With LstSubProName
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = True
                Next
            End With
        ElseIf e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            With LstSubProName
                For I = 0 To .Items.Count - 1
                    .Items(I).Checked = False
                Next
            End With
        ElseIf e.KeyCode = Keys.F1 Then
            ' ProCode collects the SQL filter text, and MetalName is reused as a scratch buffer
            ' for each list's part.
            Dim ProCode As String = ""
            Dim MetalName As String = ""
            ' Item 0 serves as the "all" entry: while it is checked, no metal filter is added and
            ' only items 1 onward are scanned.
            If LstMetal.Items(0).Checked = False Then
                For R As Integer = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(R).Checked = True Then
                        If Trim(MetalName) <> "" Then MetalName = MetalName & ","
                        ' The value is the text after the first backtick: for "X`Y", InStr returns
                        ' 2 and Mid from position 3 gives "Y". Single quotes are doubled so the
                        ' text stays a valid SQL string literal.
                        MetalName = MetalName & "'" & Replace(Trim(Mid(LstMetal.Items(R).Text, InStr(Trim(LstMetal.Items(R).Text), "`") + 1)), "'", "''") & "'"
                    End If
                Next R
                ' If "all" is unchecked and nothing else is checked, the handler stops and the
                ' list keeps its old contents.
                If Trim(MetalName) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                Else
                    MetalName = " and isnull(P.Metal,'') in(" & Trim(MetalName) & ") "
                End If
            End If
            ProCode = MetalName
            MetalName = ""
            If LstProName.Items(0).Checked = False Then
                For R As Integer = 1 To LstProName.Items.Count - 1
                    If LstProName.Items(R).Checked = True Then
                        If Trim(MetalName) <> "" Then MetalName = MetalName & ","
                        ' Product codes go through Val and are joined unquoted as numbers, so text
                        ' that is not numeric becomes 0.
                        MetalName = MetalName & Val(Trim(Mid(LstProName.Items(R).Text, InStr(Trim(LstProName.Items(R).Text), "`") + 1)))
                    End If
                Next R
                If Trim(MetalName) = "" Then
                    MsgBox("Please Select Any Product")
                    Exit Sub
                Else
                    MetalName = " and isnull(P.Procode,0) in(" & Trim(MetalName) & ") "
                End If
            End If
            ProCode = ProCode & MetalName
            MetalName = ""
            ' Rows whose active flag is 'N' are dropped on both tables, and a null flag counts as
            ' active.
            StrStr = "select SubProName Name,SubCode Code from SubProduct S inner join Product P on P.Procode=S.ProCode where isnull(S.active,'')<>'N' and isnull(P.active,'')<>'N' "
            StrStr = StrStr & ProCode
            ' The counter filter is added only when a counter other than empty or "ALL" is chosen.
            If Trim(CboPCounter.Text) <> "" And Trim(CboPCounter.Text) <> "ALL" Then
                StrStr = StrStr & " and isnull(P.PCounter,0)=" & Val(Trim(Mid(CboPCounter.Text, InStr(Trim(CboPCounter.Text), "`") + 1))) & " "
            End If
            StrStr = StrStr & " order by SubProName"
            ' FillListView runs the query on MainCon, and its result replaces LstSubProName.
            LstSubProName = FillListView(LstSubProName, 550, StrStr, MainCon, "ALL")
        End If
    End Sub

    ''' <summary>
    ''' Leave handlers call BackColorSk with mode 0, while ChkDate uses mode 1 on enter and mode 2
    ''' on leave.
    ''' </summary>
    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub LstProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProName.Leave
        BackColorSk(sender, 0)
    End Sub
    Private Sub LstSubProName_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSubProName.Leave
        BackColorSk(sender, 0)
    End Sub
    ''' <summary>
    ''' Enter moves focus along the chain from-date, then to-date, then DtpStock.
    ''' </summary>
    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub
    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpStock.Focus()
    End Sub

    Private Sub ChkDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDate.Enter
        BackColorSk(sender, 1)
    End Sub
    Private Sub ChkDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDate.KeyDown
        ' CmdView is enabled first, because a disabled control cannot take focus.
        If e.KeyCode = Keys.Enter Then
            CmdView.Enabled = True
            CmdView.Focus()
        End If
    End Sub
    Private Sub ChkDate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDate.Leave
        BackColorSk(sender, 2)
    End Sub

    ''' <summary>
    ''' Writes with PrintLine to file number 1, so the caller must open that file first and close it
    ''' afterward.
    ''' </summary>
    Private Sub CompanyHead()
        Dim Str As String = ""
        Dim ST As String = ""
        Dim p(20) As String
        Dim Cnt As Integer = 0
        Dim K As Integer = 0
        Dim TET As Double
        Dim TWT As Double
        Dim TNT As Double
        PrintLine(1, Chr(&H1B) + "CG")
        PrintLine(1, Chr(&H1B) + Chr(18))
        PrintLine(1, Chr(&H1B) + Chr(106) + Chr(180))
        PrintLine(1, Chr(&H1B) + Chr(106) + Chr(180))
        PrintLine(1, Chr(&H1B) + Chr(106) + Chr(90))
        PrintLine(1, Chr(&H1B) + Chr(106) + Chr(90))
        ' The title shows the default branch and the date range in dd/MMM/yyyy form.
        Str = "SALES REPORT[" & Trim(DefaultBranchName) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        PrintLine(1, Chr(&H1B) + Chr(&H12) & Trim(Str))
        Str = "Date: " & Now.ToString
        PrintLine(1, Chr(&H1B) + Chr(&H12) & (Str))
        PrintLine(1, Chr(&H1B) + Chr(&HF))
        With MsfReport
            ' Headings come from row 0, columns 3, 4 and 6 to 13, skipping column 5. LSet pads or
            ' cuts on the right and RSet on the left, so LSet("Code",6) gives "Code  ". The ten
            ' widths add up to 135 characters.
            p(0) = LSet(CStr(.Item(0, 3)), 6)
            p(1) = LSet(CStr(.Item(0, 4)), 26)
            p(2) = RSet(CStr(.Item(0, 6)), 11)
            p(3) = RSet(CStr(.Item(0, 7)), 14)
            p(4) = RSet(CStr(.Item(0, 8)), 14)
            p(5) = RSet(CStr(.Item(0, 9)), 14)
            p(6) = RSet(CStr(.Item(0, 10)), 10)
            p(7) = RSet(CStr(.Item(0, 11)), 14)
            p(8) = RSet(CStr(.Item(0, 12)), 12)
            p(9) = RSet(CStr(.Item(0, 13)), 14)
        End With
        ' Dashed rules are printed above and below the heading row.
        Str = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)
        PrintLine(1, p(0) & p(1) & p(2) & p(3) & p(4) & p(5) & p(6) & p(7) & p(8) & p(9))
        Str = "-----------------------------------------------------------------------------------------------------------------------------------------"
        PrintLine(1, Str)
    End Sub

End Class
