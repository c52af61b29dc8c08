' Handles the keyboard shortcuts and input flow of the staff turnover summary form. Ctrl+P prints
' the Msf grid, F4 writes it to an .xls file and opens it, and F3 saves the grid's incentive lines
' to the StaffIncentive table. The F3 save runs only for one company code, with ChkSalesIncentive
' ticked and ProSalMan true, and only after a password check. The date pickers and the metal combo
' pass focus along when Enter is pressed, and the chosen metal refills the stock-type combo
' through MainCon. BackColorSk gives the combo boxes their focus highlight.
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Object
Imports C1.Win.C1FlexGrid


Partial Public Class FrmStaffTurnOverSummary
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctrl+P and F4 both take their output name from ChkRefID, REFSTAFF or STAFF followed by
    ''' TURNOVERSUMMARY, so the print job and the exported sheet share one name.
    ''' </summary>
    Private Sub Msf_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Dim Report As String
            Dim SubTitle As String
            Dim Str As String
            Report = "" : SubTitle = "" : Str = ""
            If ChkRefID.Checked = True Then Str = "REFSTAFF" Else Str = "STAFF"
            ' Report becomes the page header, for example STAFFTURNOVERSUMMARY From <from date> To
            ' <to date>, with both dates formatted as dd/MMM/yyyy.
            Report = Str & "TURNOVERSUMMARY From " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " To " & Format(DtpToDate.Value, "dd/MMM/yyyy")

            With Msf
                Dim document As Printing.PrintDocument = .PrintParameters.PrintDocument
                Dim pageSettings As Printing.PageSettings = document.DefaultPageSettings

                ' ChkSpl only switches the orientation. Both branches set the same margins of 100,
                ' which PageSettings reads as hundredths of an inch, so each side gets one inch.
                If ChkSpl.Checked = True Then
                    pageSettings.Landscape = True
                    pageSettings.Margins.Left = 100
                    pageSettings.Margins.Top = 100
                    pageSettings.Margins.Bottom = 100
                    pageSettings.Margins.Right = 100
                Else
                    pageSettings.Landscape = False
                    pageSettings.Margins.Left = 100
                    pageSettings.Margins.Top = 100
                    pageSettings.Margins.Bottom = 100
                    pageSettings.Margins.Right = 100
                End If

                ' FitToPage and FitToPageWidth scale the grid onto the page, and the page setup
                ' and preview dialogs appear before anything prints. The footer is split into
                ' sections at each tab, so the two leading tabs put the counter in the third
                ' section, where {0} and {1} become the page number and the page count.
                .PrintGrid(Str & "TURNOVERSUMMARY", PrintGridFlags.FitToPage Or PrintGridFlags.FitToPageWidth Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPreviewDialog, Report, "" & vbTab & vbTab & "Page {0} of {1}")
            End With
        ElseIf e.KeyCode = Keys.F4 Then
            ' A cancelled dialog leaves FileName empty, and the blank check below then ends the
            ' export with a message.
            Dim sffName As SaveFileDialog = New SaveFileDialog
            Dim FileName As String = ""
            sffName.Filter = "(*.xls)|*.xls"
            If sffName.ShowDialog = Windows.Forms.DialogResult.OK Then
                FileName = sffName.FileName
            End If
            sffName.Dispose()
            If Trim(FileName) = "" Then
                MsgBox("InValid File") : Exit Sub
            End If
            Dim Str As String
            Str = ""
            If ChkRefID.Checked = True Then Str = "REFSTAFF" Else Str = "STAFF"
            ' IncludeFixedCells writes the fixed header row as well, so the sheet carries the
            ' column titles.
            Msf.SaveExcel(FileName, Str & "TURNOVERSUMMARY", FileFlags.IncludeFixedCells)

            Dim ExcelApp As Object
            ' StartExcel returns Nothing when no spreadsheet application can be started. In that
            ' case the file is already saved, and only the opening step is skipped.
            ExcelApp = StartExcel()

            If ExcelApp Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' The saved workbook is opened and the application made visible, which hands the
            ' exported file straight to the user.
            ExcelApp.Workbooks.Open(FileName)
            ExcelApp.Visible = True
        ElseIf e.KeyCode = Keys.F3 Then
            ' The incentive save is open only for this company code. The inner test also needs
            ' ChkSalesIncentive ticked and ProSalMan true; otherwise the user gets an
            ' invalid-selection message.
            If UCase(Trim(compcode)) = "SRRG0" Then
                If ChkSalesIncentive.Checked = True And ProSalMan = True Then
                    MsgMessage = "Enter the Password" : MsgTitle = "R.Anand"
                    ' The shared message form is switched to masked input for the password and
                    ' reset straight after, so later prompts through FrmMsgBox show plain text.
                    FrmMsgBox.TxtInput.PasswordChar = "*" : FrmMsgBox.TxtInput.Text = "" : MsgShow = "3" : FrmMsgBox.ShowDialog() : FrmMsgBox.TxtInput.PasswordChar = ""
                    ' The comparison ignores case and the surrounding spaces of the typed value. A
                    ' mismatch ends the save before any connection is opened.
                    If UCase(Trim(MsgReturn)) <> UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then MsgBox("Invalid Password") : Exit Sub

                    Dim StrEStimate As String, StrEStimate1 As String
                    StrEStimate = "" : StrEStimate = "" : StrEStimate1 = ""
                    ' When ESTIMATESERVER and ESTIMATECODE are both set, two linked-server name
                    ' prefixes are built. With server S, code C and a TRANDB ending in ABCD,
                    ' StrEStimate becomes [S].CABCD.Dbo. from the last four characters of TRANDB,
                    ' and StrEStimate1 becomes [S].CMain.Dbo.; otherwise StrEStimate stays empty
                    ' and the estimate writes are skipped.
                    If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
                        StrEStimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText") : StrEStimate1 = StrEStimate
                        If Trim(StrEStimate) <> "" Then
                            If UCase(Trim(compcode)) = "SRRE0" Then StrEStimate = "SRRB4"
                            StrEStimate = "[" & SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "]." & StrEStimate & ""
                            StrEStimate1 = StrEStimate & "Main.Dbo."
                            StrEStimate = StrEStimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
                        End If
                    End If
                    ' From here on, a runtime error does not stop the handler; execution moves to
                    ' the next statement. The Err.Description check after the loop then decides
                    ' between rollback and commit.
                    On Error Resume Next
                    Dim Tgcon As SqlConnection = Nothing
                    Tgcon = New SqlConnection(TranStr)
                    Tgcon.Open()
                    ' The reader is closed before BeginTransaction because the connection cannot
                    ' run another command while a reader is open on it.
                    Dim CMain As New SqlCommand("Select * from sysobjects", Tgcon)
                    Dim drMain As SqlDataReader
                    drMain = CMain.ExecuteReader
                    If drMain.IsClosed = False Then
                        drMain.Close()
                    End If
                    Dim Tgtran As SqlTransaction = Tgcon.BeginTransaction

                    ' Every later statement runs through CMain inside this one transaction, so the
                    ' main and estimate writes all share the rollback or commit at the end.
                    CMain.Transaction = Tgtran
                    ' Earlier incentive rows whose period shares either the from date or the to
                    ' date are marked de='Y' with the user and time. This update runs before the
                    ' new rows are inserted with de='N', so it never touches the rows this save
                    ' adds.
                    CMain.CommandText = "UpDate StaffIncentive Set de='Y',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where (FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' or ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(de,'')<>'Y' "
                    CMain.ExecuteNonQuery()

                    ' The same marking is applied to the estimate database's StaffIncentive
                    ' whenever a prefix was built.
                    If Trim(StrEStimate) <> "" Then
                        CMain.CommandText = "UpDate  " & StrEStimate & "StaffIncentive Set de='Y',DeStaff=" & Val(frmSKSUNMAIN.lblusercode.Text) & ",DeDated='" & Now.ToString("dd/MMM/yyyy") & "',DeTime='" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "' where (FrDate='" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' or ToDate='" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "') and isnull(de,'')<>'Y' "
                        CMain.ExecuteNonQuery()
                    End If

                    Dim RCount As Integer

                    With Msf
                        ' Row 0 is the fixed header, so the loop starts at 1. Column 11 holds the
                        ' operator code and column 12 picks the destination: both non-zero sends
                        ' the row to the main table, a non-zero operator with column 12 at zero
                        ' sends it to the estimate table, and a zero operator skips the row.
                        For RCount = 1 To .Rows.Count - 1
                            If Val(.Item(RCount, 11) & "") <> 0 And Val(.Item(RCount, 12) & "") <> 0 Then
                                StrColumn = "CusCode,"
                                ' CusCode is looked up inside the insert from MAINDB's Operator
                                ' table by the same operator code. Grid columns 4 to 10 supply
                                ' Qty, Weight, Amount, DiaWt, IncType, IncValue and IncAmount, and
                                ' column 1 supplies the remarks.
                                StrInsert = "(Select top 1 CusCode from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_Code=" & Val(.Item(RCount, 11) & "") & "),"
                                StrColumn = StrColumn & "Oper_Code,"
                                StrInsert = StrInsert & "" & Val(.Item(RCount, 11) & "") & ","
                                StrColumn = StrColumn & "Qty,"
                                StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 4) & ""), "0.000") & ","
                                StrColumn = StrColumn & "Weight,"
                                StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 5) & ""), "0.000") & ","
                                StrColumn = StrColumn & "Amount,"
                                StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 6) & ""), "0.00") & ","
                                StrColumn = StrColumn & "DiaWt,"
                                StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 7) & ""), "0.000") & ","
                                StrColumn = StrColumn & "IncType,"
                                ' Single quotes in text values are doubled so that a value
                                ' containing an apostrophe stays inside its SQL literal.
                                StrInsert = StrInsert & "'" & Replace(Trim(.Item(RCount, 8) & ""), "'", "''") & "',"
                                StrColumn = StrColumn & "IncValue,"
                                StrInsert = StrInsert & "" & Val(.Item(RCount, 9) & "") & ","
                                StrColumn = StrColumn & "IncAmount,"
                                StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 10) & ""), "0.00") & ","
                                StrColumn = StrColumn & "Remarks,"
                                StrInsert = StrInsert & "'" & Replace(Trim(.Item(RCount, 1) & ""), "'", "''") & "',"
                                StrColumn = StrColumn & "FrDate,"
                                StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "ToDate,"
                                StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "RDate,"
                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "UpDated,"
                                StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                StrColumn = StrColumn & "UpTime,"
                                StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                StrColumn = StrColumn & "upstaff,"
                                StrInsert = StrInsert & "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                                StrColumn = StrColumn & "IntLineSet,"
                                ' IntLineSet stores the grid row number of each saved line.
                                StrInsert = StrInsert & "" & Val(RCount) & ","
                                StrColumn = StrColumn & "de"
                                StrInsert = StrInsert & "'N'"
                                CMain.CommandText = "insert into StaffIncentive(" & StrColumn & ") values (" & StrInsert & ")"
                                CMain.ExecuteNonQuery()
                            End If

                            If Trim(StrEStimate) <> "" Then
                                If Val(.Item(RCount, 11) & "") <> 0 And Val(.Item(RCount, 12) & "") = 0 Then
                                    StrColumn = "CusCode,"
                                    ' The estimate row takes CusCode from the estimate Main
                                    ' database's Operator table. It carries only the operator,
                                    ' incentive type, incentive amount, remarks and audit fields,
                                    ' without Qty, Weight, Amount, DiaWt or IncValue.
                                    StrInsert = "(Select top 1 CusCode from " & StrEStimate1 & "Operator with (nolock) where Oper_Code=" & Val(.Item(RCount, 11) & "") & "),"
                                    StrColumn = StrColumn & "Oper_Code,"
                                    StrInsert = StrInsert & "" & Val(.Item(RCount, 11) & "") & ","
                                    StrColumn = StrColumn & "IncType,"
                                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(RCount, 8) & ""), "'", "''") & "',"
                                    StrColumn = StrColumn & "IncAmount,"
                                    StrInsert = StrInsert & "" & Format(Val(.Item(RCount, 10) & ""), "0.00") & ","
                                    StrColumn = StrColumn & "Remarks,"
                                    StrInsert = StrInsert & "'" & Replace(Trim(.Item(RCount, 1) & ""), "'", "''") & "',"
                                    StrColumn = StrColumn & "FrDate,"
                                    StrInsert = StrInsert & "'" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "ToDate,"
                                    StrInsert = StrInsert & "'" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "RDate,"
                                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "UpDated,"
                                    StrInsert = StrInsert & "'" & Now.ToString("dd/MMM/yyyy") & "',"
                                    StrColumn = StrColumn & "UpTime,"
                                    StrInsert = StrInsert & "'" & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "',"
                                    StrColumn = StrColumn & "upstaff,"
                                    StrInsert = StrInsert & "" & Val(frmSKSUNMAIN.lblusercode.Text) & ","
                                    StrColumn = StrColumn & "IntLineSet,"
                                    StrInsert = StrInsert & "" & Val(RCount) & ","
                                    StrColumn = StrColumn & "de"
                                    StrInsert = StrInsert & "'N'"
                                    CMain.CommandText = "insert into " & StrEStimate & "StaffIncentive(" & StrColumn & ") values (" & StrInsert & ")"
                                    CMain.ExecuteNonQuery()
                                End If
                            End If
                        Next RCount
                    End With

                    ' A non-empty description from any step since On Error Resume Next rolls back
                    ' every update and insert of this save. Clearing it keeps a later check from
                    ' seeing the same error again.
                    If Trim(Err.Description) <> "" Then
                        MsgBox("Error " & Err.Description) : Tgtran.Rollback() : Err.Description = ""
                    Else
                        Tgtran.Commit() : MsgBox("Saved", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxSetForeground, "R.Anand")
                    End If
                    ' The connection is disposed after both the rollback and the commit outcome.
                    If Tgcon IsNot Nothing Then Tgcon.Dispose()
                Else
                    MsgBox("Invalid Sales Incentive Selection")
                End If
            End If
        End If
    End Sub

    Private Sub DtpFrDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpFrDate.KeyDown
        ' Enter walks focus from the from date to the to date, and from there to the metal combo.
        If e.KeyCode = Keys.Enter Then DtpToDate.Focus()
    End Sub

    Private Sub DtpToDate_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DtpToDate.KeyDown
        If e.KeyCode = Keys.Enter Then CboMetal.Focus()
    End Sub

    ''' <summary>
    ''' Str is late bound, so any control with a BackColor property works. Pattern 1 gives the aqua
    ''' focus colour, and every other value resets the control to white.
    ''' </summary>
    Sub BackColorSk(ByVal Str As Object, ByVal Pattern As Integer)
        If Pattern = 1 Then
            Str.backcolor = Color.Aqua
        Else
            Str.backcolor = Color.White
        End If
    End Sub

    Private Sub CboMetal_Enter(sender As Object, e As System.EventArgs) Handles CboMetal.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboMetal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles CboMetal.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(CboMetal.Text) = "" Then
                ' A blank metal lists all stock types not marked inactive. A chosen metal lists
                ' only the stock types of the first metal with that name. FillComboBoxNormal
                ' returns the combo, which is assigned back before focus moves on.
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "ALL") : CboStockType.Focus()
            Else
                CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType with (nolock) where Metal_Code=(select top 1 Metal_Code from Metal with (nolock) where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL") : CboStockType.Focus()
            End If
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 reloads the metal list with every metal whose Active flag is not N.
            CboMetal = FillComboBoxNormal(CboMetal, "Select MetalName Name from Metal with (nolock) where isnull(Active,'')<>'N' Order by Name", MainCon, "")
        End If
    End Sub

    Private Sub CboMetal_Leave(sender As Object, e As System.EventArgs) Handles CboMetal.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboMetal_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CboMetal.SelectedIndexChanged
        ' Choosing a metal refills the stock-type list at once, so it already matches before Enter
        ' is pressed. A blank metal leaves the list as it was.
        If Trim(CboMetal.Text) <> "" Then CboStockType = FillComboBoxNormal(CboStockType, "Select StockType Name from StockType with (nolock) where Metal_Code=(select top 1 Metal_Code from Metal with (nolock) where MetalName='" & Replace(Trim(CboMetal.Text), "'", "''") & "') Order by Name", MainCon, "ALL")
    End Sub

    Private Sub CboStockType_Enter(sender As Object, e As System.EventArgs) Handles CboStockType.Enter
        ' The stock-type combo takes the same aqua focus colour as the metal combo.
        BackColorSk(sender, 1)
    End Sub

End Class
