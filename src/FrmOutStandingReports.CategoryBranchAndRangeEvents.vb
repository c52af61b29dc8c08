' Handles the keyboard and focus events for the outstanding report form. These cover choosing a
' customer category to fill the party list, choosing a branch, building a list of range values,
' and acting on rows of the report grid Msf. In Msf, P prints the grid and F4 exports it to Excel.
' S or Enter loads the selected bill's issue and receipt history, plus a balance row, into
' MsfTrans, and V writes that bill's sales reference to a text file before calling RecPrint. The
' queries share the TranCon connection, closing it if open and reopening it before each use. The
' double-click handlers replay their grid's KeyDown handler with the shared E1 argument.
Imports System.Data.SqlClient

Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter passes 1 and the matching Leave handler passes 0, so BackColorSk is called in pairs as
    ''' focus moves through the control.
    ''' </summary>
    Private Sub CboCategory_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboCategory_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboCategory.KeyDown
        ' Key code 13 is Enter, so pressing Enter reloads CmbParty for the category typed or
        ' picked.
        If e.KeyCode = 13 Then
            With CmbParty
                .Items.Clear()
                ' The category condition is added only when a category other than ALL is typed, so a
                ' blank or ALL category lists every customer whose DE flag is not 'Y'.
                MainForm.StrSql = New SqlCommand("select B.CUSNAME,B.CusCode from " & MAINDB & ".dbo.customer B where ISNULL(B.DE,'')<>'Y' " & IIf(Trim(CboCategory.Text) = "" Or UCase(Trim(CboCategory.Text)) = "ALL", "", " and isnull(B.Category,'')=@Category") & " Order By B.CusName", TranCon)
                MainForm.StrSql.Parameters.AddWithValue("@Category", Trim(CboCategory.Text))
                ' A State other than Closed is non-zero, so the shared connection is closed first
                ' and the Open below does not meet an already open connection.
                If MainForm.StrSql.Connection.State Then MainForm.StrSql.Connection.Close()
                MainForm.StrSql.Connection.Open()
                MainForm.StrSql.ExecuteNonQuery()
                MainForm.RSS = MainForm.StrSql.ExecuteReader
                ' R counts the customers read, so the message below appears only when the query
                ' returned no rows.
                R = 0
                Do While MainForm.RSS.Read
                    .Items.Add(IIf(Trim(MainForm.RSS.Item("CusName") & "") = "", "", Trim(MainForm.RSS.Item("CusName") & "")) & "`" & IIf(MainForm.RSS.Item("CusCode") & "" = "", "", MainForm.RSS.Item("CusCode")))
                    R = R + 1
                Loop
                MainForm.RSS.Close()
                If R > 0 Then
                    .Focus()
                Else
                    MsgBox("Party Name Empty")
                End If
            End With
            ' Runs whether or not any party was found, so focus ends on CboTranType after Enter.
            CboTranType.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' Lists the distinct categories of customers not flagged DE, passing "ALL", which the
            ' Enter branch above treats as no category filter.
            CboCategory = FillComboBoxNormal(CboCategory, "Select distinct Category From Customer where isnull(de,'')<>'Y' Order By Category", MainCon, "ALL")
        End If
    End Sub

    Private Sub CboCategory_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboCategory.SelectedIndexChanged
    End Sub

    Private Sub Msf_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        ' Replays the KeyDown handler with the shared E1 argument, so the action taken depends on
        ' the key that E1 holds.
        Msf_KeyDown(Msf, E1)
    End Sub

    Private Sub Msf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Msf.KeyDown

        Dim prtdoc As System.Drawing.Printing.PrintDocument
        Dim TextToPrint1 As String, Rt As String

        Dim appexcel As Object
        If e.KeyCode = Keys.P Then
            TextToPrint1 = "OUTSTANDING REPORT AS ON " + Format(DtpToDate.Value, "dd/MMM/yyyy")
            Rt = ""
            prtdoc = Msf.PrintParameters.PrintDocument
            With prtdoc.DefaultPageSettings
                .Landscape = False
                ' These company codes get a landscape page, a taller bottom margin and a signature
                ' line; every other code prints portrait with narrower margins.
                If UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "SRR83" Then
                    Rt = "       Prepared                                       Checked                                  Recommand                                 Authorised"
                    .Landscape = True
                    .Margins.Left = 100
                    .Margins.Top = 100
                    .Margins.Bottom = 300
                    .Margins.Right = 100
                Else
                    .Margins.Left = 50
                    .Margins.Top = 100
                    .Margins.Bottom = 100
                    .Margins.Right = 10
                End If

            End With
            ' The tabs in the footer separate its parts, so the signature text (empty for other
            ' companies) comes before the "Page {0} of {1}" counter, which the grid fills with
            ' page number and page count.
            Msf.PrintGrid("OUTSTANDINGREPORT", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or _
            C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or _
            C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog, _
            TextToPrint1, Rt + vbTab + vbTab + "Page {0} of {1}")

        ElseIf e.KeyCode = Keys.F4 Then
            Dim saveExcel As New SaveFileDialog
            Dim Exlname As String = ""
            saveExcel.Filter = "(*.xls)|*.xls"
            ' If the dialog is cancelled, Exlname stays empty and the check below stops with
            ' "InValid File" before anything is saved.
            If saveExcel.ShowDialog() = DialogResult.OK Then
                Exlname = saveExcel.FileName
            End If
            saveExcel.Dispose()
            If (Trim(Exlname) = "") Then MsgBox("InValid File") : Exit Sub
            Msf.SaveExcel(Exlname, "OUTSTANDINGREPORT", C1.Win.C1FlexGrid.FileFlags.IncludeFixedCells)
            ' The grid is saved first, so the file on disk exists even when Excel cannot be
            ' started and the method exits with the message.
            appexcel = StartExcel()
            If appexcel Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            appexcel.Workbooks.Open(Exlname)
            appexcel.Visible = True

        ElseIf e.KeyCode = Keys.S Or e.KeyCode = Keys.Enter Then
            Dim CN As SqlConnection = New SqlConnection
            CN.ConnectionString = TranStr
            Dim CmdStr As String
            ' The first part returns one row per non-deleted entry for the bill with Rno 0. The
            ' amount goes into IssAmt for RecIss 'I' and into RecdAmt otherwise. BillNos shows
            ' InvoiceNo when present, else RecIssNo.
            CmdStr = "select convert(varchar,RDate,103) BillDate,BillNo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) else cast(RecIssNo as varchar(20)) end) BillNos,(case when RecIss='I' then Amount else 0 end) IssAmt,(case when RecIss='R' then Amount else 0 end) RecdAmt,RDate,0 Rno,UpDated,UpTime from outstanding where BillNo=@BillNo and isnull(De,'')<>'Y' "
            ' The second part adds one BALANCE row with Rno 1 whose BillNo column holds issues
            ' minus receipts as text: issues 1000 and a receipt 400 give "600", with IssAmt 1000
            ' and RecdAmt 400.
            CmdStr = CmdStr & " union all select 'BALANCE' BillDate,cast(sum(case when RecIss='I' then Amount else -Amount end) as varchar(20)) BillNo,Null RecIssNo,sum(case when RecIss='I' then Amount else 0 end) IssAmt,sum(case when RecIss='R' then Amount else 0 end) RecdAmt,Null RDate,1 Rno,Null UpDated,Null UpTime from outstanding where BillNo=@BillNo and isnull(De,'')<>'Y' "
            ' Sorting by rno first puts the balance row last, with the entries before it in date
            ' and update order.
            CmdStr = CmdStr & " order by rno,RDate,UpDated,UpTime "
            Dim DA As New SqlDataAdapter(CmdStr, CN)
            ' The bill number is read from the current row of Msf, so the history follows
            ' whichever report row is selected.
            DA.SelectCommand.Parameters.AddWithValue("@BillNo", Trim(Msf(Msf.Row, "BillNo") & ""))
            Dim DS As New DataSet
            DA.Fill(DS, "OutStandReportsTran" & Node_ID)

            With MsfTrans
                .Visible = True
                .DataSource = Nothing
                .DataSource = DS.Tables("OutStandReportsTran" & Node_ID)
                ' The last four columns are RDate, Rno, UpDated and UpTime in the query's column
                ' order; they stay in the data for sorting and styling but are hidden.
                .Cols(1).Visible = False
                .Cols(.Cols.Count - 1).Visible = False
                .Cols(.Cols.Count - 2).Visible = False
                .Cols(.Cols.Count - 3).Visible = False
                .Cols(.Cols.Count - 4).Visible = False
                .Refresh()
                Dim SCY As C1.Win.C1FlexGrid.CellStyle = Nothing
                SCY = .Styles.Add("Yellow")
                SCY.BackColor = Color.Yellow
                Dim SCC As C1.Win.C1FlexGrid.CellStyle = Nothing
                SCC = .Styles.Add("Cyan")
                SCC.BackColor = Color.Cyan
                Dim SCH As C1.Win.C1FlexGrid.CellStyle = Nothing
                SCH = .Styles.Add("White")
                SCH.BackColor = Color.White
                Dim SCs As C1.Win.C1FlexGrid.CellStyle = Nothing
                SCs = .Styles.Add("Blue")
                SCs.BackColor = Color.MediumPurple

                Dim SCSD As C1.Win.C1FlexGrid.CellStyle = Nothing
                SCSD = .Styles.Add("Green")
                SCSD.BackColor = Color.LightGreen

                Dim RP As C1.Win.C1FlexGrid.CellStyle = Nothing
                RP = .Styles.Add("Rose")
                RP.BackColor = Color.DeepPink


                Dim NP As C1.Win.C1FlexGrid.CellStyle = Nothing
                NP = .Styles.Add("Gray")
                NP.BackColor = Color.LightGray

                Dim NV As C1.Win.C1FlexGrid.CellStyle = Nothing
                NV = .Styles.Add("Orange")
                NV.BackColor = Color.Orange
                Dim NNN As C1.Win.C1FlexGrid.CellStyle = Nothing
                NNN = .Styles.Add("Red")
                NNN.BackColor = Color.LightPink

                ' Row 0 is the header and is painted yellow; detail rows with Rno 0 keep the
                ' default style, the balance row with Rno 1 is cyan, and any other Rno is white.
                For RN As Integer = 0 To .Rows.Count - 1
                    If RN = 0 Then
                        For CL As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(RN, CL, SCY)
                        Next
                    ElseIf Val(.Item(RN, "Rno")) = 0 Then
                        GoTo Chk
                    ElseIf Val(.Item(RN, "Rno")) = 1 Then
                        For CL As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(RN, CL, SCC)
                        Next
                    Else
                        For CL As Integer = 0 To .Cols.Count - 1
                            .SetCellStyle(RN, CL, SCH)
                        Next
                    End If
Chk:
                Next
                .Focus()
            End With

        ElseIf e.KeyCode = Keys.V Then
            With Msf
                ' Row 0 is the header, so nothing is looked up until a data row is selected.
                If .Row <= 0 Then Exit Sub
                Dim CmdV As New SqlCommand("Select top 1 RefNo,RecIssNo,YearControl,RDate,BillNo from Sales with (nolock) where BillNo=@BillNo and Rdate=@RDate", TranCon)
                CmdV.Parameters.AddWithValue("@BillNo", Trim(.Item(.Row, "BillNo")))
                ' The row's RDate is sent as dd/MMM/yyyy text, so the Sales row must match both
                ' the bill number and that date.
                CmdV.Parameters.AddWithValue("@RDate", Format(.Item(.Row, "RDate"), "dd/MMM/yyyy"))
                If CmdV.Connection.State Then CmdV.Connection.Close()
                CmdV.Connection.Open()
                Dim DRR As SqlDataReader = CmdV.ExecuteReader
                If DRR.Read Then
                    ' The labels are padded with spaces to twelve characters ("RefNo" plus 7,
                    ' "RecIssNo" plus 4, "YearControl" plus 1), so every colon lines up in the
                    ' file that is written just before RecPrint runs.
                    FileOpen(1, SKCurDir & "\SupIndentPrint.txt", OpenMode.Output, OpenAccess.Write, , Len(1))
                    PrintLine(1, "RefNo" & Space(7) + ":" & Val(DRR("RefNo") & ""))
                    PrintLine(1, "RecIssNo" & Space(4) + ":" & Trim(DRR("BillNo") & "") + "")
                    ' BillType is always written as "I", whatever the Sales row holds.
                    PrintLine(1, "BillType" & Space(4) + ":" & "I")
                    PrintLine(1, "YearControl" & Space(1) + ":" & Trim(DRR("YearControl") & ""))
                    PrintLine(1, "BillDate" & Space(4) + ":" & Format(DRR("RDate"), "dd/MMM/yyyy"))
                    FileClose(1)
                    DRR.Close()
                    RecPrint()
                Else
                    MsgBox("No Record Found")
                End If
            End With
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape only hides the report grid when the detail grid is showing, and hands focus
            ' to MsfDetail.
            If MsfDetail.Visible Then
                Msf.Visible = False : MsfDetail.Focus()
            End If

        End If
    End Sub

    Private Sub CboBranch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub CboBranch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CboBranch.KeyDown
        If e.KeyCode = Keys.Enter Then
            CboProject.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            ' When the DEFAULTBRANCHCODE parameter is 0, all active branches are listed by name.
            ' Otherwise, for a parameter of 5, branch 5 comes first with Rno 1 and the other
            ' active branches follow with Rno 2. Val keeps the value spliced into the IN list
            ' numeric.
            CboBranch = FillComboBox1(CboBranch, IIf(Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) = 0, "select Branch Name,BranchCode Code from .dbo.Branch with (nolock) where isnull(active,'')<>'N' order by Branch", "select Branch Name,BranchCode Code,1 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") union select Branch Name,BranchCode Code,2 Rno from .dbo.Branch with (nolock) where isnull(active,'')<>'N' and branchcode not in(" & Val(Trim(SKPARAMCONTROL("DEFAULTBRANCHCODE", "PARAMLONG"))) & ") order by rno"), MainCon, "ALL", 1)
        End If
    End Sub

    Private Sub CboBranch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub CboBranch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CboBranch.SelectedIndexChanged
    End Sub

    Private Sub RadioDays_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioDays.KeyDown
        ' Enter on either sort option moves straight to CmdView.
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub RadioName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RadioName.KeyDown
        If e.KeyCode = Keys.Enter Then CmdView.Focus()
    End Sub

    Private Sub Msf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Msf.Click
    End Sub

    Private Sub TxtRange_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Enter
        BackColorSk(sender, 1)
    End Sub

    Private Sub TxtRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown
        ' Each Enter adds the typed value as a new row of MsfRange unless that value is already
        ' listed.
        If e.KeyCode = 13 Then
            With MsfRange
                For I As Integer = 1 To .Rows.Count - 1
                    ' Values are compared with Val, so "500" and "500.0" match, and non-numeric
                    ' text counts as 0. With rows 100 and 500 listed, typing 500 reports row 2.
                    If Val(.Item(I, 0)) = Val(TxtRange.Text) Then
                        ' The text is selected so the user can overwrite the duplicate at once; no
                        ' row is added.
                        MsgBox("This Range Match Inside Range at the row line " & I) : TxtRange.SelectionStart = 0 : TxtRange.SelectionLength = Len(TxtRange.Text) : Exit Sub
                    End If
                Next
                ' The new row goes at the bottom, so the list keeps the order of entry rather than
                ' numeric order.
                .Rows.Count = .Rows.Count + 1
                .Row = .Rows.Count - 1
                .Item(.Row, 0) = Val(TxtRange.Text)
                TxtRange.Text = ""
            End With
        End If
    End Sub

    Private Sub TxtRange_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRange.Leave
        BackColorSk(sender, 0)
    End Sub

    Private Sub MsfRange_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfRange.KeyDown
        ' R clears the list back to just the header row and restores its caption.
        If e.KeyCode = Keys.R Then
            MsfRange.Clear()

            MsfRange.Rows.Count = 1
            MsfRange.Item(0, 0) = "RANGE VALUE"
        ElseIf e.KeyCode = Keys.Delete Then
            ' The header row is row 0, so Delete removes only a selected data row.
            If MsfRange.Row > 0 Then MsfRange.RemoveItem(MsfRange.Row)
        End If
    End Sub

    Private Sub MsfDetail_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfDetail.DoubleClick
        ' Replays MsfDetail's KeyDown handler with the shared E1 argument, as the report grid's
        ' double-click does.
        MsfDetail_KeyDown(MsfDetail, E1)
    End Sub

End Class
