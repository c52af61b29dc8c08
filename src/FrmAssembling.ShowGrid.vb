Imports System.Data.SqlClient
Partial Public Class FrmAssembling
    Inherits System.Windows.Forms.Form

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        Dim cn As SqlConnection
        Dim DAB As SqlDataAdapter
        Dim DSB As DataSet
        With MsfShow
            ' Kept False while the grid is rebound and set True only once it is ready.
            ViewShowTF = False
            .Visible = True
            cn = New SqlConnection
            cn.ConnectionString = TranStr
            cn.Open()
            Dim SQL As String
            SQL = ""
            ' The four selects are joined with UNION, not UNION ALL, so identical rows across
            ' sources appear once. Column order must match in every select, since the grid setup
            ' below works by position.
            SQL = "Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,SettYearControl,Branch,SettRefNo,CusCode,Metal,RecIssNo,LotNo,IssBranch From MeltingTrans D "
            SQL = SQL & " where isnull(de,'')<>'Y' and  Entrypoint='ASSEMBLING' and RecIss='I' and Flag='ASSE' "
            SQL = SQL & " Group By LotNo,RecIssNo,Metal,SettRecIssNo,BillNo,RDate,SettYearControl,Branch,SettRefNo,CusCode,IssBranch "
            SQL = SQL & " union "
            SQL = SQL & " Select SettRecIssNo BillNo,convert(varchar,RDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.CusCode) Smith,BillNo BillNos,RDate,SettYearControl,Branch,SettRefNo,CusCode,Metal,RecIssNo,LotNo,IssBranch From MeltingTrans D "
            SQL = SQL & " where isnull(de,'')<>'Y' and  Entrypoint='ASSEMBLING' and RecIss='R' and Flag='AOLD' "
            SQL = SQL & " Group By LotNo,RecIssNo,Metal,SettRecIssNo,BillNo,RDate,SettYearControl,Branch,SettRefNo,CusCode,IssBranch "

            ' Lot rows are read from the head-office server, with IDate aliased as RDate so the
            ' final sort covers all four sources.
            SQL = SQL & " union Select RecIssNo BillNo,convert(varchar,IDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.MAker) Smith,BillNo BillNos,IDate RDate,YearControl,Branch,RefNo,Maker,Metalcode,RecIssNo,LotNo,IssBranch From [" & HOServer & "]." & STOCKDB & ".Dbo.Lot D "
            ' Only part lots whose bill number starts with ME or AS are listed.
            SQL = SQL & " where isnull(de,'')<>'Y' and  (billno like 'ME%' or billno like 'AS%') and BType='PART' "
            SQL = SQL & " Group By LotNo,RecIssNo,Metalcode,BillNo,IDate,YearControl,Branch,RefNo,maker,IssBranch "

            SQL = SQL & " union Select RecIssNo BillNo,convert(varchar,IDate,103) Dates,(select top 1 CusName from " & MAINDB & ".Dbo.Customer where cuscode=D.MAker) Smith,BillNo BillNos,IDate RDate,YearControl,Branch,RefNo,Maker,Metalcode,RecIssNo,LotNo,IssBranch From LotTrans D "
            SQL = SQL & " where isnull(de,'')<>'Y' and BType in('PNT') "
            SQL = SQL & " Group By LotNo,RecIssNo,Metalcode,BillNo,IDate,YearControl,Branch,RefNo,maker,IssBranch "
            ' The newest date comes first, so the grid opens on the latest record.
            SQL = SQL & " order by RDate Desc, BillNo Desc"
            DAB = New SqlDataAdapter(SQL, cn)
            DSB = New DataSet
            Try
                DAB.Fill(DSB, "SKSMRecS" & Node_ID)
            Finally
                cn.Dispose()
            End Try
            ' The grid is cleared first so it rebinds to the fresh table.
            .DataSource = Nothing
            .DataSource = DSB.Tables("SKSMRecS" & Node_ID)
            ' Widths and visibility are set by column index, so changing the select list shifts
            ' which column each line affects.
            .Cols(0).Width = 70
            .Cols(0).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            .Cols(1).Width = 75
            .Cols(2).Width = 250
            .Cols(3).Visible = False
            .Cols(4).Visible = False
            .Cols(5).Visible = False
            .Cols(6).Visible = False
            .Cols(7).Visible = False
            .Cols(8).Visible = False
            .Cols(9).Width = 50
            .Cols(10).Width = 70
            .Cols(11).Visible = False

            .Refresh()
            ViewShowTF = True
            .Focus()
        End With
    End Sub

    Private Sub MsfShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.Click
        FillDatas()
    End Sub

    Private Sub MsfShow_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.DoubleClick
        FillDatas()
        MsfShow.Visible = False
        MsfOldItem.Focus()
    End Sub

    ''' <summary>
    ''' Moving through the grid reloads the form for each row entered.
    ''' </summary>
    Private Sub MsfShow_EnterCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MsfShow.EnterCell
        FillDatas()
    End Sub

    Private Sub MsfShow_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles MsfShow.GiveFeedback
    End Sub

    Private Sub MsfShow_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfShow.KeyDown
        Dim ii, searchrow As Integer
        Dim BillDate As Date
        With MsfShow
            If e.KeyCode = Keys.Escape Then
                MsfShow.Visible = False : Exit Sub
            End If
            If e.KeyCode = Keys.Enter Then
                ' Marked handled so Enter does not move to the next row after the grid is hidden.
                e.Handled = True
                MsfShow.Visible = False
                MsfOldItem.Focus()
                Exit Sub
            End If
            If e.KeyCode = Keys.F AndAlso e.Modifiers = Keys.Control Then
                ii = 0
                If .Col = 0 Then
                    ' Val gives 0 for blank or non-numeric input, which the next check rejects.
                    searchrow = Val(InputBox("ENTER THE BILL NO"))
                    If Val(searchrow) <= 0 Then
                        MsgBox("Invalid BillNo") : Exit Sub
                    End If
                    ' Starts after the header row and stops at the first match.
                    For ii = 1 To .Rows.Count - 1


                        If Val(.Item(ii, 0) & "") = Val(searchrow) Then
                            .Row = ii
                            .Col = 0
                            .Focus()
                            Exit Sub
                        End If
                    Next ii


                ElseIf .Col = 1 Then
                    MsgReturn = ""
                    MsgMessage = "ENTER THE BILL DATE"
                    MsgTitle = "R.Anand"
                    SKDateMachineNew(.Item(.Row, 1))
                    FrmMsgBox.DtpFrDate.Value = Format(chkdate, "dd/MMM/yyyy")
                    MsgShow = "4"
                    FrmMsgBox.ShowDialog()
                    ' A blank return means no date was picked.
                    If Trim(MsgReturn) = "" Then
                        MsgBox("Invalid Date")
                        Exit Sub
                    End If
                    BillDate = Trim(MsgReturn)
                    ' Searches only from the current row downward.
                    For ii = .Row To .Rows.Count - 1
                        ' Column 1 is text from convert style 103, which is day/month/year, so the
                        ' picked date is formatted the same way before comparing.
                        If Trim(.Item(ii, 1) & "") = Format(BillDate, "dd/MM/yyyy") Then
                            .Row = ii
                            .Col = 1
                            .Focus()
                            Exit Sub
                        End If
                    Next ii
                End If
            End If
        End With
    End Sub
End Class
