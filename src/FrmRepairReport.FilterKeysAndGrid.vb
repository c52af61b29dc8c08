' Handles keyboard flow, field highlighting and grid actions for a repair report form. Enter keys
' move focus from the from-date to the to-date and on to the metal combo, and from each status
' radio button to OK. Clicking a grid row fills the customer list with that customer's name and
' address lines. Entering a cell copies the row's smith into the party combo as name`code. Ctrl+P
' prints and F4 exports the grid, with titles and sheet names chosen by the profit-and-loss
' checkbox and then by the radio buttons.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Str is late bound, so any control with a backcolor property works. Pattern 1 gives yellow,
    ''' used on Enter. Pattern 2 gives RGB 255,224,192. Any other value restores white, used on
    ''' Leave.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then  '# BACKCOLOR YELLOW ENTER
            Str.backcolor = Color.Yellow
        ElseIf Pattern = 2 Then  '# BACKCOLOR WHEAT KEYDOWN
            ' The nested CType calls only widen each byte to Integer and do not change the values
            ' 255, 224 and 192.
            Str.backcolor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then cboMetal.Focus()
    End Sub

    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        If e.KeyCode = Keys.Enter Then Me.CmdOK.Focus()
    End Sub

    Private Sub RadioDelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDelivered.KeyDown
        If e.KeyCode = Keys.Enter Then Me.CmdOK.Focus()
    End Sub

    Private Sub RadioWODelivered_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWODelivered.KeyDown
        If e.KeyCode = Keys.Enter Then Me.CmdOK.Focus()
    End Sub

    Private Sub Msf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.Click
        Dim YCOL As String = ""
        With Msf

            ' With one row or none there is no data row to read a customer code from.
            If .Rows.Count <= 1 Then Exit Sub

            ' Val gives 0 for a blank or non-numeric code, so such rows leave the list as it was.
            ' A code such as "12A" reads as 12.
            If Val(Trim(.Item(.Row, "TCusCode") & "")) > 0 Then
                LstName.Items.Clear()
                ' ListView.Clear also removes the columns, so the header from the previous
                ' customer is dropped as well.
                LstName.Clear()

                Dim SRS As SqlDataReader
                SRS = SKDATA("select * from Customer where cuscode=" & Val(Trim(.Item(.Row, "TCusCode") & "")) & "", MainCon)
                ' r counts the customer rows read; this method does not use it after the loop.
                r = 0
                Do While SRS.Read

                    ' The clear inside the loop means that if several rows match, only the last
                    ' one stays listed.
                    LstName.Clear()
                    ' The customer name becomes the single column header, 500 pixels wide.
                    LstName.Columns.Add(IIf(SRS("cusname") & "" = "", "", SRS("cusname")), 500, HorizontalAlignment.Left)
                    YCOL = ""
                    ' Each field follows the same pattern: a null or empty value becomes "", and
                    ' only non-blank trimmed text is added. This keeps the order sof, cof, doorno,
                    ' add1 to add3, area, city with pincode, phone, cell.
                    YCOL = IIf(SRS("sof") & "" = "", "", SRS("sof"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("cof") & "" = "", "", SRS("cof"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("doorno") & "" = "", "", SRS("doorno"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("add1") & "" = "", "", SRS("add1"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("add2") & "" = "", "", SRS("add2"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("add3") & "" = "", "", SRS("add3"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("area") & "" = "", "", SRS("area"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    ' City and pincode share one line, separated by three spaces. If both are
                    ' empty, the spaces trim to blank and the line is skipped. If only the pincode
                    ' is set, the leading spaces are trimmed off.
                    YCOL = IIf(SRS("city") & "" = "", "", SRS("city")) & "   " & _
                           IIf(SRS("pincode") & "" = "", "", SRS("pincode"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("phone") & "" = "", "", SRS("phone"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    YCOL = ""
                    YCOL = IIf(SRS("cell") & "" = "", "", SRS("cell"))
                    If Trim(YCOL) <> "" Then
                        LstName.Items.Add(Trim(YCOL))
                    End If
                    r = r + 1
                Loop
                SRS.Close()
            End If
        End With
    End Sub

    Private Sub Msf_EnterCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.EnterCell

        With Msf

            ' The party text is cleared first, so it stays empty whenever one of the guards below
            ' exits.
            Me.CmbParty.Text = ""
            If ViewState = False Then Exit Sub
            If .Row <= 0 Then Exit Sub
            If ChkPL.Checked = True Then Exit Sub

            If Val(Trim(.Item(.Row, "Smithcode") & "")) <> 0 Then
                ' Uses the same backtick form as the F1 list in CmbParty_KeyDown, e.g. smith ABC
                ' with code 7 gives "ABC`7".
                Me.CmbParty.Text = Trim(CType(.Item(.Row, "SmithName"), String)) & "`" & Val(Trim(CType(.Item(.Row, "SmithCode"), String)))
            End If

        End With
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim YR As Integer
        If e.KeyCode = Keys.P And (e.Modifiers = Keys.Control) Then
            YR = 1
        Else
            YR = 0
        End If

        ' YR is 1 only for Ctrl+P, and a non-zero Integer tests as True.
        If YR Then
            Dim STR As String = ""
            With Me.CboBranch
                ' Builds a comma-separated list of branch names from the checked items, taking the
                ' text before the backtick, so "MAIN`3" gives "MAIN".
                For I As Integer = 0 To .Items.Count - 1
                    If .Items(I).Checked Then
                        If Trim(STR) <> "" Then STR = STR & ","
                        ' Items whose first ten characters trim to ALL add no name. Every other
                        ' checked item needs a backtick, otherwise the Mid length becomes -1.
                        If Trim(Mid(Trim(.Items(I).Text), 1, 10)) <> "ALL" Then
                            STR = STR & Trim(Mid(.Items(I).Text, 1, InStr(Trim(.Items(I).Text), "`") - 1))
                        End If
                    End If
                Next
            End With

            ' When no named branch is checked, the title shows All Branch.
            If Trim(STR) = "" Then STR = "All Branch"

            ' The profit-and-loss checkbox wins over the radios. After it comes All, then
            ' Delivered, and anything else prints as pending.
            If ChkPL.Checked = True Then
                ' Each title ends with the branch list and the date range in dd/MMM/yyyy form.
                Msf.PrintGrid("REPAIR", PrintGridFlags.ExtendLastCol Or PrintGridFlags.ShowPreviewDialog, "REPAIR PROFIT AND LOSS REPORT [" & Trim(STR) & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
            Else
                If RadioAll.Checked = True Then
                    Msf.PrintGrid("REPAIR", PrintGridFlags.ExtendLastCol Or PrintGridFlags.ShowPreviewDialog, "REPAIR REPORT [" & Trim(STR) & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
                Else
                    If RadioDelivered.Checked = True Then
                        Msf.PrintGrid("REPAIR-DELIVERED", PrintGridFlags.ExtendLastCol Or PrintGridFlags.ShowPreviewDialog, "REPAIR DELIVERED REPORT [" & Trim(STR) & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
                    Else
                        Msf.PrintGrid("REPAIR-PENDING", PrintGridFlags.ExtendLastCol Or PrintGridFlags.ShowPreviewDialog, "REPAIR PENDING REPORT [" & Trim(STR) & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MMM/yyyy"), "")
                    End If
                End If
            End If
            Exit Sub
        End If

        If e.KeyCode = Keys.F4 Then
            Dim opfd As New SaveFileDialog
            Dim FilNam As String = ""
            opfd.Filter = "(*.xls)|*.xls"
            If opfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = opfd.FileName
            End If
            opfd.Dispose()

            ' A cancelled dialog leaves FilNam empty, so nothing is saved.
            If Trim(FilNam) = "" Then
                MsgBox("InValid File")
                Exit Sub
            End If

            ' The sheet name follows the same checkbox-then-radio priority as printing.
            If ChkPL.Checked = True Then
                Msf.SaveExcel(FilNam, "REPAIRPROFITANDLOSS", FileFlags.IncludeFixedCells)
            Else
                If RadioAll.Checked = True Then
                    Msf.SaveExcel(FilNam, "REPAIR", FileFlags.IncludeFixedCells)
                Else
                    If RadioDelivered.Checked = True Then
                        Msf.SaveExcel(FilNam, "REPAIR-DELIVERED", FileFlags.IncludeFixedCells)
                    Else
                        Msf.SaveExcel(FilNam, "REPAIR-PENDING", FileFlags.IncludeFixedCells)
                    End If
                End If
            End If


            Dim xlApp As Object
            ' StartExcel returns Nothing when Excel cannot be started. The saved file is then
            ' opened through late binding and shown.
            xlApp = StartExcel()
            If xlApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            xlApp.Workbooks.Open(FilNam)
            xlApp.Visible = True
        End If
    End Sub

    Private Sub RadioSmith_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.CheckedChanged

    End Sub

    Private Sub RadioSmith_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioWOSmithIssue.Click

    End Sub

    Private Sub CmbParty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Enter
        ' Highlights the combo and sends F4, which drops down its list.
        BackColorSk(sender, 1)
        Call SendKeys.Send("{F4}")
    End Sub

    Private Sub CmbParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbParty.KeyDown
        Dim I As Double = 0
        Dim ID As String = ""
        ' Key code 13 is Enter, which is ignored here. Escape returns focus to the grid, and F1
        ' reloads the list.
        If e.KeyCode = 13 Then
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            Msf.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            With Me.CmbParty
            .Items.Clear()
            ' Joins account heads to customers in the MAINDB database. Rows whose de flag is 'Y'
            ' in either table are left out, and the result is sorted by customer name.
            MainForm.StrSql = New SqlCommand("select B.CUSNAME,A.CusCode from AcHeadMaster  A INNER JOIN " & MAINDB & ".dbo.customer B ON B.cuscode =a.cuscode  where isnull(A.de,'')<>'Y' AND ISNULL(B.DE,'')<>'Y' Order By B.CusName", TranCon)
            ' The shared command's connection is closed if it is open and then reopened before
            ' running.
            If MainForm.StrSql.Connection.State <> ConnectionState.Closed Then MainForm.StrSql.Connection.Close()
            MainForm.StrSql.Connection.Open()
            MainForm.StrSql.ExecuteNonQuery()
            MainForm.RSS = MainForm.StrSql.ExecuteReader
            r = 0
            Do While MainForm.RSS.Read
                ' Each item is stored as name`code, the form Msf_EnterCell writes. A blank name
                ' adds an empty item.
                .Items.Add(IIf(Trim(MainForm.RSS("CusName") & "") = "", "", Trim(MainForm.RSS("CusName") & "") & "`" & IIf(MainForm.RSS("CusCode") & "" = "", "", MainForm.RSS("CusCode") & "")))
                r = r + 1
            Loop
            MainForm.RSS.Close()
            ' Selects the first entry when any row was read, otherwise reports an empty party
            ' list.
            If r > 0 Then .Text = .Items(0) : .Focus() Else MsgBox("Party Name Empty")
            End With
        End If
    End Sub

    Private Sub CmbParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbParty.KeyPress
        ' Upper-cases every typed character as it is entered.
        e.KeyChar = UCase(Chr(Asc(e.KeyChar)))
    End Sub

    Private Sub CmbParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbParty.Leave
        ' Restores the white background set aside on Enter.
        BackColorSk(sender, 0)
    End Sub

End Class
