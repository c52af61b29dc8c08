' Handles keystrokes on the Msf grid, and each key does a separate job. Ctrl+P prints the grid as
' a minus report, either through the grid's own page printing or as a text file with printer
' escape codes sent to the printer by a batch file. F4 exports the grid to an .xls file and opens
' it in Excel. Ctrl+A, Ctrl+R and Space set or clear the Sele mark, and Delete removes the marked
' rows from Taged and TagStone in one transaction after a password check. Marking works only on
' rows whose IRefNo, RecIssNo and IBranch are all nonzero, and only when the summary check box is
' off, so the marks the Delete path reads come from the marking keys. Escape returns the form to
' its date-entry layout, and F1 copies the current cell.
Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class FrmTagedStockClear
    Inherits System.Windows.Forms.Form

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Dim pri As Integer
        ' pri is 1 only when P is pressed with Control alone; Shift or Alt pressed with it change
        ' Modifiers, so the print path does not run.
        pri = IIf(e.KeyCode = Keys.P And e.Modifiers = Keys.Control, 1, 0)
        If pri = 1 Then
            Dim BraName As String
            Dim os As Integer
            Dim pd As System.Drawing.Printing.PrintDocument
            ' Answering Yes uses the grid's own page printing; No falls through to the text-file
            ' path that writes printer escape codes.
            If MsgBox("Do You Want Lazer Print", vbDefaultButton2 Or vbYesNo, "J.Doe") = MsgBoxResult.Yes Then
                Dim PrintDate As String
                PrintDate = ""
                BraName = ""
                Dim LBRA As ListView
                LBRA = CboBranch
                ' Builds a comma-joined list from the checked CboBranch items, taking the text
                ' before the first backtick. For example, checked items "CHN`1" and "MDU`2" give
                ' "CHN,MDU". An item whose first ten characters trim to "ALL" adds nothing to the
                ' list.
                For os = 0 To LBRA.Items.Count - 1
                    If LBRA.Items(os).Checked = True Then
                        If Trim(BraName) <> "" Then
                            BraName = BraName & ","
                        End If
                        If Trim(Mid(Trim(LBRA.Items(os).Text), 1, 10)) <> "ALL" Then
                            BraName = BraName & Trim(Mid(LBRA.Items(os).Text, 1, InStr(Trim(LBRA.Items(os).Text), "`") - 1))
                        End If
                    End If
                Next

                ' If no branch adds a name, the report title reads "All Branch".
                If Trim(BraName) = "" Then
                    BraName = ("All Branch")
                End If
                PrintDate = "Minus Report[" & BraName & "] " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " -" & Format(DtpToDate.Value, "dd/MMM/yyyy")
                ' Page settings go on the grid's own PrintDocument before PrintGrid runs so that
                ' the call uses them. The margins are in hundredths of an inch.
                pd = msf.PrintParameters.PrintDocument
                With pd.DefaultPageSettings
                    .Landscape = False
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End With
                msf.PrintGrid("MINUSREPORT", 4 Or 1 Or 8 Or 16, PrintDate, vbTab & vbTab & "Page {0} of {1}")
                ' Skips the text-printer path and goes straight to Exit Sub.
                GoTo PrintOver1
            End If
            Dim ColoumnName As String
            Dim substr() As String
            Dim step1 As Integer
            Dim col As String
            ColoumnName = ""
            col = ""
            ' Indices 0 to 2 hold the three fixed-width columns: tag 20 characters, pieces 10,
            ' weight or rate 14. Together they are 44 characters, under the 46-character rule
            ' lines.
            ReDim substr(5)
            step1 = 0
            ' File number 1 is reused later for the batch file, so the report file must be closed
            ' before then.
            FileOpen(1, SKCurDir & "\StkReport.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
            ColoumnName = "MINUS REPORT"
            PrintLine(1, Chr(27) + "!" & " " & Trim(ColoumnName) & Chr(27) + "!" & Chr(1))
            ColoumnName = "Date: " & Format(DtpFrDate.Value, "dd/MM/yyyy") & " - " & Format(DtpToDate.Value, "dd/MM/yyyy") + " : " + DateTime.Now.ToLongTimeString
            PrintLine(1, Chr(27) + "!" & Chr(14) & ColoumnName)
            PrintLine(1, "")
            Dim tsales As Double
            Dim Tdschr As Double
            tsales = 0
            Tdschr = 0
            ' Starts at row 1, so row 0 is never printed. Rows are grouped by SubProName without
            ' regard to case. When the name changes, the previous group's total is printed first,
            ' then a new heading. For rows with names A, A, B you get heading A, two lines, total
            ' A, then heading B.
            For step1 = 1 To msf.Rows.Count - 2
                ' col starts empty, so the first row always opens a group, and only that first
                ' group is preceded by an extra rule line.
                If UCase(Trim(col)) <> UCase(Trim(msf.Item(step1, "SubProName") & "")) Then
                    If step1 = 1 Then
                        ColoumnName = "----------------------------------------------"
                        PrintLine(1, ColoumnName)
                        PrintLine(1, "")
                    End If
                    ' Totals print only when one of them is nonzero, so the first heading is not
                    ' preceded by an empty TOTAL line.
                    If Val(tsales) <> 0 Or Val(Tdschr) <> 0 Then
                        substr(0) = LSet("TOTAL", 20)
                        substr(1) = RSet(Format(Val(tsales), "0.0"), 10)
                        substr(2) = RSet(Format(Val(Tdschr), "0.000"), 14)
                        ColoumnName = "----------------------------------------------"
                        PrintLine(1, ColoumnName)
                        PrintLine(1, Chr(27) + "!" & Chr(14) & substr(0) & substr(1) & substr(2))
                        ColoumnName = "----------------------------------------------"
                        PrintLine(1, ColoumnName)
                        tsales = 0
                        Tdschr = 0
                        PrintLine(1, "")
                    End If
                    col = UCase(Trim(msf.Item(step1, "SubProName") & ""))
                    substr(0) = LSet("TAG_NO", 20)
                    substr(1) = RSet("PIECES", 10)
                    substr(2) = RSet("WEIGHT/RATE", 14)
                    PrintLine(1, Trim(col))
                    ColoumnName = "----------------------------------------------"
                    PrintLine(1, ColoumnName)
                    PrintLine(1, Chr(27) + "!" & Chr(14) & substr(0) & substr(1) & substr(2))
                    ColoumnName = "----------------------------------------------"
                    PrintLine(1, ColoumnName)
                End If
                substr(0) = LSet(Trim(msf.Item(step1, "TagId") & ""), 20)
                substr(1) = RSet(Format(Val(Trim(msf.Item(step1, "Pieces") & "")), "0.0"), 10)
                substr(2) = RSet(Format(Val(Trim(msf.Item(step1, "GrsWeight") & "")), "0.000"), 14)
                ' When the formatted weight is zero, the column shows RateID instead. For example,
                ' an empty GrsWeight with RateID 250 prints 250.000, and 250 is then added to
                ' Tdschr. The total therefore sums whichever figure each line shows.
                If Val(substr(2)) = 0 Then
                    substr(2) = RSet(Format(Val(Trim(msf.Item(step1, "RateID") & "")), "0.000"), 14)
                End If
                ' The totals add Val of the formatted strings, so each value is rounded before it
                ' is summed. For example, 2.46 pieces becomes "2.5" and adds 2.5.
                tsales = tsales + Val(substr(1))
                Tdschr = Tdschr + Val(substr(2))
                PrintLine(1, Chr(27) + "!" & Chr(14) & substr(0) & substr(1) & substr(2))
            Next
            ' Writes the total of the last group, which no later change of name would trigger.
            If Val(tsales) <> 0 Or Val(Tdschr) <> 0 Then
                substr(0) = LSet("TOTAL", 20)
                substr(1) = RSet(Format(Val(tsales), "0.0"), 10)
                substr(2) = RSet(Format(Val(Tdschr), "0.000"), 14)
                ColoumnName = "----------------------------------------------"
                PrintLine(1, ColoumnName)
                PrintLine(1, Chr(27) + "!" & Chr(14) & substr(0) & substr(1) & substr(2))
                ColoumnName = "----------------------------------------------"
                PrintLine(1, ColoumnName)
                tsales = 0
                Tdschr = 0
            End If
            ' After the loop, step1 holds Rows.Count - 1, so the last grid row is written here,
            ' after the final total, and it is not added to any total.
            substr(0) = LSet(Trim(msf.Item(step1, "TagId")), 20)
            substr(1) = RSet(Format(Val(Trim(msf.Item(step1, "Pieces") & "")), "0.0"), 10)
            substr(2) = RSet(Format(Val(Trim(msf.Item(step1, "GrsWeight") & "")), "0.000"), 14)
            If Val(substr(2)) = 0 Then
                substr(2) = RSet(Format(Val(Trim(msf.Item(step1, "RateID") & "")), "0.000"), 14)
            End If
            PrintLine(1, Chr(27) + "!" & Chr(14) & substr(0) & substr(1) & substr(2))
            ColoumnName = "----------------------------------------------"
            PrintLine(1, ColoumnName)
            PrintLine(1, " ")
            PrintLine(1, " ")
            PrintLine(1, Chr(27) & "i")
            FileClose(1)

            ' The batch file is created only if it does not already exist. When run, it types the
            ' report file to the Prn device and exits.
            If Dir(conSet.SKCurDir & "\StkReport40.Bat", vbNormal) = "" Then
                FileOpen(1, SKCurDir & "\StkReport40.Bat", OpenMode.Output, OpenAccess.Write, , Len(1))
                PrintLine(1, "type """ & SKCurDir & "\StkReport.txt""" & ">Prn")
                PrintLine(1, "Exit")
                FileClose(1)
            End If
            ' Shell returns without waiting for the batch file, so "Print Over" can appear before
            ' printing ends.
            Shell("""" & SKCurDir & "\StkReport40.Bat""", vbMinimizedFocus)
            MsgBox("Print Over", vbOKOnly)
PrintOver1:
            Exit Sub
        End If

        If e.KeyCode = Keys.F4 Then
            Dim SaveFileDialog As New SaveFileDialog
            Dim FileRe As String
            Dim Excelapp As Object
            FileRe = ""
            SaveFileDialog.Filter = "(*.xls)|*.xls"
            ' Cancelling the dialog leaves FileRe empty, and that gives the "InValid File"
            ' message.
            If SaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileRe = SaveFileDialog.FileName
            End If
            SaveFileDialog.Dispose()
            If Trim(FileRe) = "" Then
                MsgBox("InValid File", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' The workbook is written before Excel is looked for, so the file exists even if Excel
            ' then cannot be started.
            msf.SaveExcel(FileRe, "MinusReport", 1)
            ' Excelapp is late-bound Object, so Workbooks.Open and Visible are resolved at run
            ' time. Nothing means Excel could not be started.
            Excelapp = StartExcel()
            If Excelapp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Excelapp.Workbooks.Open(FileRe)
            Excelapp.Visible = True
        End If

        If e.KeyCode = Keys.A And e.Modifiers = Keys.Control Then
            ' Marking is allowed only in detail mode. Only rows with nonzero IRefNo, RecIssNo and
            ' IBranch are marked, and these are the same rows the Delete path accepts.
            If Chksummary.Checked = False Then
                For I = 0 To Msf.Rows.Count - 1
                    If (Val(Msf.Item(I, "IRefNo") & "") <> 0 And Val(Msf.Item(I, "RecIssNo") & "") <> 0 And Val(Msf.Item(I, "IBranch") & "") <> 0) Then
                        Msf.Item(I, "Sele") = "Y"
                    End If
                Next
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.R And e.Modifiers = Keys.Control Then
            If Chksummary.Checked = False Then
                For I = 0 To Msf.Rows.Count - 1
                    If (Val(Msf.Item(I, "IRefNo") & "") <> 0 And Val(Msf.Item(I, "RecIssNo") & "") <> 0 And Val(Msf.Item(I, "IBranch") & "") <> 0) Then
                        Msf.Item(I, "Sele") = ""
                    End If
                Next
            End If
            Exit Sub
        End If
        ' Toggles the mark on the current row only. There is no Exit Sub here, but none of the
        ' later key checks match Space.
        If e.KeyCode = Keys.Space Then
            If Chksummary.Checked = False Then
                If (Val(Msf.Item(Msf.Row, "IRefNo") & "") <> 0 And Val(Msf.Item(Msf.Row, "RecIssNo") & "") <> 0 And Val(Msf.Item(Msf.Row, "IBranch") & "") <> 0) Then
                    If UCase(Trim(Msf.Item(Msf.Row, "Sele") & "")) = "Y" Then
                        Msf.Item(Msf.Row, "Sele") = ""
                    Else
                        Msf.Item(Msf.Row, "Sele") = "Y"
                    End If
                End If
            End If
        End If
        If e.KeyCode = Keys.Delete Then
            ' Deletion is offered only when the company code matches one of these listed codes.
            ' For any other company, the Delete key does nothing.
            If UCase(Trim(conSet.compcode)) = "SRRA4" Or UCase(Trim(conSet.compcode)) = "SRRE8" Or UCase(Trim(conSet.compcode)) = "SRRH0" Or UCase(Trim(conSet.compcode)) = "SRRI0" Or UCase(Trim(conSet.compcode)) = "SRRC8" Or UCase(Trim(conSet.compcode)) = "SRR83" Or UCase(Trim(conSet.compcode)) = "SRRL0" Then
                SkCon = MsgBox("Do You Want Delete Record", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "J.DOE")
                If SkCon = vbYes Then
                    conSet.MsgMessage = "Enter the Password"
                    conSet.MsgTitle = "J.Doe"
                    ' The shared input dialog is switched to masked entry for the password and set
                    ' back to no mask afterwards, so later uses of FrmMsgBox show plain text.
                    FrmMsgBox.TxtInput.PasswordChar = "*"
                    FrmMsgBox.TxtInput.Text = ""
                    conSet.MsgShow = "3"
                    FrmMsgBox.ShowDialog()
                    FrmMsgBox.TxtInput.PasswordChar = Chr(0)
                    ' The comparison ignores case. An empty or wrong entry ends the method before
                    ' any connection is opened.
                    If UCase(Trim(conSet.MsgReturn)) <> UCase(conSet.SKPARAMCONTROL("OVERRIDEPASSWORD", "PARAMTEXT")) Then
                        MsgBox("Invalid Password", vbOKOnly)
                        Exit Sub
                    End If
                    Dim SqlConn As SqlConnection
                    Dim SqlComm As SqlCommand
                    Dim SqlDR As SqlDataReader
                    Dim SqTrans As SqlTransaction
                    Dim MaxRefNo As Double
                    Dim I As Integer
                    Dim IsTra As Integer
                    Dim YearCon As String
                    Dim AllRefNo As String
                    Dim Ct As Integer
                    Ct = 0
                    AllRefNo = ""
                    IsTra = 0
                    ' From here on, any run-time error jumps to DelErr. That label is also reached
                    ' by falling through on success, and Err.Description tells the two apart.
                    On Error GoTo DelErr
                    YearCon = ""
                    SqlConn = New SqlConnection(conSet.TranStr)
                    SqlConn.Open()
                    ' Reads the first Bcontrol row into YearCon and MaxRefNo, which start at ""
                    ' and 1 when the row or RefNo is missing.
                    SqlComm = New SqlCommand("select * from Bcontrol", SqlConn)
                    SqlDR = SqlComm.ExecuteReader
                    MaxRefNo = 1
                    If SqlDR.Read Then
                        YearCon = IIf(SqlDR("YearControl") & "" = "", "", SqlDR("YearControl"))
                        If Not SqlDR("RefNo") Is DBNull.Value Then
                            MaxRefNo = SqlDR("RefNo") + 1
                        End If
                    End If
                    ' The reader must be closed before BeginTransaction, because the connection
                    ' cannot run other commands while a reader is open.
                    If Not SqlDR.IsClosed Then
                        SqlDR.Close()
                    End If
                    SqTrans = SqlConn.BeginTransaction
                    IsTra = 1
                    ' The command must carry the transaction, or executing it on a connection with
                    ' a pending transaction raises an error.
                    SqlComm.Transaction = SqTrans
                    With Msf
                        For I = 0 To .Rows.Count - 1
                            If (Val(.Item(I, "IRefNo") & "") <> 0 And Val(.Item(I, "RecIssNo") & "") <> 0 And Val(.Item(I, "IBranch") & "") <> 0) Then
                                If UCase(Trim(.Item(I, "Sele") & "")) = "Y" Then
                                    ' Parameters are cleared for each row because the same command
                                    ' is reused. The Taged and TagStone deletes share the same
                                    ' tag, dates, year control and reference numbers, so a tag and
                                    ' its stones are removed together.
                                    SqlComm.Parameters.Clear()
                                    SqlComm.Parameters.AddWithValue("@TagId", Trim(.Item(I, "TagID") & ""))
                                    SqlComm.Parameters.AddWithValue("@RDate", Format(.Item(I, "RDate"), "dd/MMM/yyyy"))
                                    SqlComm.Parameters.AddWithValue("@IDate", Format(.Item(I, "IDates"), "dd/MMM/yyyy"))
                                    SqlComm.Parameters.AddWithValue("@IYearControl", Trim(.Item(I, "IYearControl") & ""))
                                    ' The isnull wrappers let NULL columns match the empty date or
                                    ' zero number taken from the grid row.
                                    SqlComm.CommandText = "Delete from Taged where TagId=@TagId and isnull(Rdate,'')=@RDate and isnull(idate,'')=@IDate and isnull(RecIssNo,0)=" & Val(Trim(.Item(I, "RecIssNo") & "")) & " and isnull(IRefNo,0)=" & Val(Trim(.Item(I, "IRefNo") & "")) & " and isnull(IBranch,0)=" & Val(Trim(.Item(I, "IBranch") & "")) & " and isnull(IYearControl,0)=@IYearControl "
                                    SqlComm.ExecuteNonQuery()
                                    SqlComm.CommandText = "Delete from TagStone where TagId=@TagId and isnull(Rdate,'')=@RDate and isnull(idate,'')=@IDate and isnull(RecIssNo,0)=" & Val(Trim(.Item(I, "RecIssNo") & "")) & " and isnull(IRefNo,0)=" & Val(Trim(.Item(I, "IRefNo") & "")) & " and isnull(IBranch,0)=" & Val(Trim(.Item(I, "IBranch") & "")) & " and isnull(IYearControl,0)=@IYearControl "
                                    SqlComm.ExecuteNonQuery()
                                End If
                            End If
                        Next
                    End With
DelErr:
                    ' On an error, the transaction is rolled back only if it was started (IsTra =
                    ' 1). An error while opening the connection or reading Bcontrol has nothing to
                    ' roll back.
                    If Trim(Err.Description) <> "" Then
                        MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                        If IsTra = 1 Then
                            SqTrans.Rollback()
                        End If
                    Else
                        ' On success, the deletes are committed and CmdView_Click reloads the grid
                        ' so that the removed rows disappear.
                        SqTrans.Commit()
                        IsTra = 0
                        MsgBox("UpDate Success", MsgBoxStyle.OkOnly)
                        CmdView_Click(CmdView, conSet.SKClick)
                    End If
                    ' Both the success and error paths release the transaction, command and
                    ' connection here.
                    conSet.DisposeAll(SqTrans, SqlComm, SqlConn)
                End If
            End If
        End If
        ' Returns to the entry layout: EntMode 1, Tbl1 shown, Tbl2 and the view frame hidden, the
        ' lot list emptied, and focus on the from-date picker.
        If e.KeyCode = Keys.Escape Then
            DataFind = False
            EntMode = 1
            CboLot.Items.Clear()
            CboLot.Text = ""
            Tbl1.Visible = True
            Tbl2.Visible = False
            FrameView.Visible = False
            DtpFrDate.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            ' Blank cells are not copied, so the clipboard keeps its previous content.
            If Trim(Msf.Item(msf.Row, msf.Col) & "") <> "" Then
                Clipboard.SetText(msf.Item(msf.Row, msf.Col) & "")
                MsgBox("Copied", vbOKOnly)
            End If
            Exit Sub
        End If
    End Sub

End Class
