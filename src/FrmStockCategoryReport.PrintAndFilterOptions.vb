' Builds and prints the stock book grid (Msf) and its detail grid (MsfDetail), exports Msf to an
' Excel file, and wires keyboard navigation and weight-type selection for the report's filter
' controls. Both print routines read the branch combo and the two date pickers to build the page
' header; the branch combo text carries a display name and a branch number separated by a
' backtick. Msf's key handler also runs a password-gated year-end step that copies branch stock
' balances into the next year's StockHand table. Enter keys on the filter controls move focus
' mostly to CboBranch.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class FrmStockCategoryReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints Msf with a header naming the branch and date range; for a fixed set of company codes
    ''' it adds a signature footer and a larger bottom margin to fit it.
    ''' </summary>
    Private Sub Prints()
        Dim pd As Printing.PrintDocument
        Dim Headerstr As String = "ALL BRANCH"
        ' The text after the backtick is the branch number: "CITY`2" gives InStr 5, Mid from 6 is
        ' "2", Val 2 > 0, so the header uses "CITY"; if no positive number follows, the header
        ' stays "ALL BRANCH" with no dates.
        If Trim(CboBranch.Text) <> "ALL" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                Headerstr = "STOCKBOOK REPORT [" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
        Else
            Headerstr = "STOCKBOOK REPORT [" & Trim(Headerstr) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        End If

        Dim footerstr As String = ""

        ' PrintDocument margins are in hundredths of an inch, so 100 is one inch and the 300
        ' bottom margin leaves three inches for the signature line.
        pd = Msf.PrintParameters.PrintDocument
        With pd.DefaultPageSettings
            .Landscape = False
            If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                footerstr = "       Prepared                     Checked                  Recommand                  Authorised"
                .Margins.Left = 100
                .Margins.Top = 100
                .Margins.Bottom = 300
                .Margins.Right = 100
            Else
                .Margins.Left = 100
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 100
            End If
        End With
        ' Tabs split a C1FlexGrid footer into left, centre and right parts, so the signature text
        ' sits left and "Page {0} of {1}" (page number and page count) sits right.
        Msf.PrintGrid("STOCKBOOKREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Headerstr, footerstr & vbTab & vbTab & "Page {0} of {1}")
    End Sub
    ''' <summary>
    ''' Same header rules as Prints, applied to MsfDetail, with fixed one-inch margins and only the
    ''' page counter in the footer.
    ''' </summary>
    Private Sub PrintsDetail()
        Dim pd As Printing.PrintDocument
        Dim Headerstr As String = "ALL BRANCH"
        If Trim(CboBranch.Text) <> "ALL" Then
            If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
                Headerstr = "STOCKBOOK REPORT [" & Trim(Mid(CboBranch.Text, 1, InStr(Trim(CboBranch.Text), "`") - 1)) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            End If
        Else
            Headerstr = "STOCKBOOK REPORT[" & Trim(Headerstr) & "] FROM " & Format(DtpFrDate.Value, "dd/MMM/yyyy") & " TO " & Format(DtpToDate.Value, "dd/MMM/yyyy")
        End If
        pd = MsfDetail.PrintParameters.PrintDocument
        With pd.DefaultPageSettings
            .Landscape = False
            .Margins.Left = 100
            .Margins.Top = 100
            .Margins.Bottom = 100
            .Margins.Right = 100
        End With
        MsfDetail.PrintGrid("STOCKBOOKREPORT", C1.Win.C1FlexGrid.PrintGridFlags.ExtendLastCol Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, Headerstr, vbTab & vbTab & "Page {0} of {1}")
    End Sub

    ''' <summary>
    ''' Ctrl+P prints, F4 exports to Excel, and T (any modifiers) starts the year-end carry-forward
    ''' after a password check.
    ''' </summary>
    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown
        Select Case e.KeyCode
            Case Keys.P
                If e.Modifiers = Keys.Control Then
                    Prints()
                End If
            Case Keys.F4
                Dim objSaveFileDialog As SaveFileDialog = New SaveFileDialog()
                Dim xlsFileName As String = ""
                objSaveFileDialog.Filter = "(*.xls)|*.xls"
                If objSaveFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    xlsFileName = objSaveFileDialog.FileName
                End If
                objSaveFileDialog.Dispose()
                ' A cancelled dialog leaves the name empty, which ends the export before any file
                ' is written.
                If Trim(xlsFileName) = "" Then
                    MsgBox("InValid File")
                    Exit Sub
                End If
                Msf.SaveExcel(xlsFileName, "STOCKBOOKREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
                ' The file is saved first, so when Excel cannot be started the .xls still exists
                ' on disk and only the opening step is skipped.
                Dim excelApp As Object = StartExcel()
                If excelApp Is Nothing Then
                    MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                excelApp.Workbooks.Open(xlsFileName)
                excelApp.Visible = True
            Case Keys.T
                ' The typed password and the YEARENDPASSWORD parameter are both upper-cased, so
                ' the match ignores case.
                If UCase(Trim(InputBox("Enter the Password"))) = UCase(SKPARAMCONTROL("YEARENDPASSWORD", "PARAMTEXT")) Then
                    ' From here any runtime error jumps to L0, which reports it, re-enables the
                    ' form and closes the wait window; validation failures also jump there with no
                    ' error set, so only their own message shows.
                    On Error GoTo L0
                    FrmPleaseWait.Show()
                    FrmPleaseWait.LblProcess.Visible = True
                    FrmPleaseWait.LblProcess.Text = "Process Start..."
                    FrmPleaseWait.LblProcess.Refresh()
                    Me.Enabled = False
                    FrmEnableForm = Me
                    Dim Newdatabase As String
                    Dim TBranch As Integer
                    Dim tranYear As Integer
                    ' The next-year database name, e.g. "XXXXX2324" gives "XXXXX2425".
                    Newdatabase = NextYearTranDB()
                    ' Stops when no database by that name is listed in the server's SysDatabases,
                    ' since every later statement names it directly.
                    If Not GetRecord("Select * from Master.Dbo.SysDatabases where name='" & Trim(Newdatabase) & "'", MainCon) Then
                        MsgBox("This " & Newdatabase & " Not Exist", MsgBoxStyle.OkOnly)
                        GoTo L0
                    End If
                    Dim paramSt As String = ""

                    TBranch = 0
                    tranYear = 0
                    ' Branch number is parsed from the combo text after the backtick as in Prints;
                    ' "ALL" or a name with no number gives 0 and is rejected.
                    tranYear = Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
                    If Val(tranYear) = 0 Then
                        MsgBox("Invalid Branch")
                        GoTo L0
                    End If
                    ' Runs before the inserts, so it flags the branch's rows already in the new
                    ' StockHand with De='Y' and clears Transfered, leaving the rows added below
                    ' unflagged.
                    paramSt = "Update " & Newdatabase & ".Dbo.StockHand set Transfered='',De='Y' where isnull(De,'')<>'Y' and Branch=" & Val(tranYear) & " "
                    If Not SKCREATE(paramSt, TranCon) Then MsgBox("UpDate Error") : GoTo L0

                    Dim strOrder As String = ""
                    Dim cmd As New SqlClient.SqlCommandBuilder
                    Dim da As New SqlClient.SqlDataAdapter
                    Dim dt As New DataTable
                    Dim insStmt As String
                    Dim insStmtA As String


                    dt = New DataTable
                    ' Sums balance pieces, weights and amount per subCode, category, metal and
                    ' entry type for the chosen branch, from a table whose name ends with Node_ID;
                    ' the query runs on RepTranCon while the writes go through TranCon.
                    paramSt = "Select subCode,sum(BalPieces) BalPieces,sum(BalNetWeight) BalNetWeight,sum(BalWeight) BalWeight,sum(BalAmount) BalAmount,Branch,CategoryCode,Metal,Entrytype from SKTAGSTK21" & Trim(Node_ID) & " where Branch=" & Val(tranYear) & " group by subCode,Branch,CategoryCode,Metal,Entrytype "
                    strOrder = paramSt
                    da = New SqlClient.SqlDataAdapter(strOrder, RepTranCon)
                    cmd = New SqlClient.SqlCommandBuilder(da)
                    da.Fill(dt)
                    ' Each grouped row becomes one StockHand insert; the wait window shows
                    ' progress such as "Processing ( 3 of 40 )".
                    For R = 0 To dt.Rows.Count - 1
                        FrmPleaseWait.LblProcess.Text = "Processing ( " & R + 1 & " of " & dt.Rows.Count & " )"
                        FrmPleaseWait.LblProcess.Refresh()
                        FrmPleaseWait.imgFish.Refresh()
                        FrmPleaseWait.Refresh()

                        insStmt = "RDate,"
                        ' Every inserted row is dated with the report's to-date and marked RecIss
                        ' 'R'.
                        insStmtA = "'" & Format(Me.DtpToDate.Value, "dd/MMM/yyyy") & "',"
                        insStmt = insStmt & "subCode,"
                        ' Numeric columns pass through Val, so a null or blank value becomes 0;
                        ' appending "" first turns a DBNull into an empty string.
                        insStmtA = insStmtA & Val(dt.Rows(R).Item("subCode") & "") & ","
                        insStmt = insStmt & "Pieces,"
                        insStmtA = insStmtA & Val(dt.Rows(R).Item("BalPieces") & "") & ","
                        insStmt = insStmt & "NetWeight,"
                        insStmtA = insStmtA & Val(dt.Rows(R).Item("BalNetWeight") & "") & ","
                        insStmt = insStmt & "Weight,"
                        insStmtA = insStmtA & Val(dt.Rows(R).Item("BalWeight") & "") & ","
                        insStmt = insStmt & "Amount,"
                        ' Amount is written with two decimals, e.g. 1234.5 becomes 1234.50.
                        insStmtA = insStmtA & Format(Val(dt.Rows(R).Item("BalAmount") & ""), "0.00") & ","
                        insStmt = insStmt & "Branch,"
                        insStmtA = insStmtA & Val(dt.Rows(R).Item("Branch") & "") & ","
                        insStmt = insStmt & "CategoryCode,"
                        ' Text columns are trimmed and single quotes doubled so the value stays
                        ' inside its SQL string literal.
                        insStmtA = insStmtA & "'" & Replace(Trim(dt.Rows(R).Item("CategoryCode") & ""), "'", "''") & "',"
                        insStmt = insStmt & "Metal,"
                        insStmtA = insStmtA & "'" & Replace(Trim(dt.Rows(R).Item("Metal") & ""), "'", "''") & "',"
                        insStmt = insStmt & "Entrytype,"
                        insStmtA = insStmtA & "'" & Replace(Trim(dt.Rows(R).Item("Entrytype") & ""), "'", "''") & "',"
                        insStmt = insStmt & "RecIss"
                        insStmtA = insStmtA & "'R'"


                        paramSt = "insert into " & Newdatabase & ".Dbo.StockHand(" & insStmt & ") values (" & insStmtA & ")"
                        ' A failed insert only shows "Failed" and the loop goes on with the next
                        ' row, so the carry-forward can finish partly applied.
                        If Not SKCREATE(paramSt, TranCon) Then
                            MsgBox("Failed")
                        End If
                    Next
                    ' After this message control falls into L0 with no error set, so only the
                    ' cleanup runs.
                    MsgBox("Process Over")


L0:
                    ' Reached by normal completion, by a validation GoTo, or by an error; Resume
                    ' Next keeps the cleanup itself from raising.
                    If Err.Number <> 0 Then MsgBox("Process Failed: " & Err.Description, MsgBoxStyle.Critical)
                    On Error Resume Next
                    Me.Enabled = True
                    FrmPleaseWait.Close()

                Else
                    MsgBox("Invalid Password")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Marking every KeyPress handled stops typed characters from reaching the grid, while KeyDown
    ''' still fires so the shortcut keys above keep working.
    ''' </summary>
    Private Sub Msf_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Msf.KeyPress
        e.Handled = True
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' F1 refills the category combo from the Category table's names and codes through
            ' FillComboBox1, passing "ALL" and 0.
            CboCategory = FillComboBox1(CboCategory, "select Categoryname Name,Categorycode Code from Category", MainCon, "ALL", 0)
        End If
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    Private Sub PictPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictPrint.Click
        Prints()
    End Sub

    Private Sub CboWeight_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboWeight.Enter
    End Sub

    Private Sub CboWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    Private Sub CboWeight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboWeight.SelectedIndexChanged
    End Sub

    Private Sub ChkAllWeight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllWeight.CheckedChanged
    End Sub

    Private Sub ChkAllWeight_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkAllWeight.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboWeight.Focus()
        End If
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub RadioAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioAll.CheckedChanged

    End Sub

    Private Sub RadioAll_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioAll.Enter

    End Sub

    Private Sub RadioAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioAll.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    ''' <summary>
    ''' For a second fixed set of company codes (one more than in Prints), choosing worn-out stock
    ''' switches the weight column to gross weight and any other choice to net weight.
    ''' </summary>
    Private Sub RadioWornOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWornOut.CheckedChanged
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            If RadioWornOut.Checked Then
                CboWeight.Text = "GRSWEIGHT"
            Else
                CboWeight.Text = "NETWEIGHT"
            End If
        End If
    End Sub

    Private Sub RadioWornOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWornOut.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub

    Private Sub RadioWOWornOut_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioWOWornOut.CheckedChanged
        If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Or UCase(Trim(compcode)) = "SRRL0" Then
            ' This handler also reads RadioWornOut.Checked, so either radio's change sets the
            ' weight column from the same test and the two stay consistent whichever fires first.
            If RadioWornOut.Checked Then
                CboWeight.Text = "GRSWEIGHT"
            Else
                CboWeight.Text = "NETWEIGHT"
            End If
        End If
    End Sub

    Private Sub RadioWOWornOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioWOWornOut.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboBranch.Focus()
        End If
    End Sub
End Class
