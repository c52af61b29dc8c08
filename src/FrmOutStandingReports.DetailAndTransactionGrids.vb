' Keyboard handlers for two grids on the outstanding report form. On MsfDetail, S or Enter reads
' the bills of the customer in the current row from the table "SKOutStandinR" plus Node_ID and
' shows them in Msf with a closing totals row. P prints the grid and F4 exports it to an .xls file
' and opens that in Excel. MsfTrans handles Escape by hiding itself and returning focus to Msf,
' and has the same P and F4 actions. All queries use the connection string in TranStr, and Node_ID
' must be set before any key is handled.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOutStandingReports
    Inherits System.Windows.Forms.Form

    Private Sub MsfDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfDetail.KeyDown
        If e.KeyCode = Keys.S Or e.KeyCode = Keys.Enter Then
            Dim I As Integer : Dim j As Integer = 0
            Dim Qry As String
            Dim Sco As New SqlConnection
            Sco.ConnectionString = TranStr
            ' Gives one row per bill of the selected customer, keeping only bills whose summed
            ' Amount is not zero. BillNos is InvoiceNo when present; otherwise it is the part of
            ' BillNo before the first hyphen, from character 8 on. For example, "ABCDEFG123-X"
            ' becomes "123". RecIssNo holds the same digits as a decimal so they sort as numbers.
            ' Val on an empty CusCode cell gives 0.
            Qry = "Select 0 Sno,CusName,CellNo,MSMENo,BillNo,(case when isnull(InvoiceNo,'')<>'' then cast(InvoiceNo as varchar(20)) " & _
                  "else cast(substring(substring(billno,1,CHARINDEX('-',billno)-1),8,20) as varchar(20)) end) BillNos,min(RDate) RDate,sum(Amount) Amount,sum(RecdAmt) RecdAmt,max(No_Days) No_Days,Remarks,DueDate,CusCode,0 Rno,cast(substring(substring(billno,1,CHARINDEX('-',billno)-1),8,20) as decimal(15,2)) RecIssNo" & _
                  " from SKOutStandinR" & Trim(Node_ID) & " where CusCode=" & Val(MsfDetail.Item(MsfDetail.Row, "CusCode") & "") & _
                  " and Billno in(select distinct BillNo " & _
                  " from SKOutStandinR" & Trim(Node_ID) & " where cuscode=" & Val(MsfDetail.Item(MsfDetail.Row, "CusCode") & "") & _
                  " group by billno having isnull(SUM(Amount),0)<>0) group by cusname,cellno,MSMENo,billno,invoiceno,remarks,duedate,cuscode "
            ' Adds the totals row, marked with Rno 1, over all of the customer's rows. Its column
            ' count and order must match the first select for the UNION ALL to run.
            Qry = Qry & " union all Select Null Sno,'TOTAL' CusName,Null CellNo,Null MSMENo,Null BillNo,Null BillNos,Null RDate,sum(Amount) Amount,sum(RecdAmt) RecdAmt,Null No_Days,Null Remarks,Null DueDate,CusCode,1 Rno,Null RecIssNo" & _
                  " from SKOutStandinR" & Trim(Node_ID) & " where CusCode=" & Val(MsfDetail.Item(MsfDetail.Row, "CusCode") & "") & _
                  " group by cuscode "
            ' The ORDER BY sorts the whole union by the first select's aliases. Ordering on Rno
            ' puts the bill rows (Rno 0) first and the TOTAL row last.
            Qry = Qry & " order by rno asc"
            ' RadioName sorts by customer name first. Otherwise rows sort oldest first by No_Days.
            ' RecIssNo breaks ties in numeric order.
            If RadioName.Checked = True Then
                Qry = Qry & ", CusName asc, No_Days desc, RecIssNo asc"
            Else
                Qry = Qry & ", No_Days desc, CusName asc, RecIssNo asc"
            End If

            Dim Scmd As New SqlClient.SqlDataAdapter(Qry, Sco)
            Dim Sdt As New DataSet
            ' The table name used here must match the one read back on the next lines.
            Scmd.Fill(Sdt, "OutStandReport1" & Node_ID)
            With Msf
                .Visible = True
                ' Setting DataSource to Nothing before binding the new table makes the grid
                ' rebuild its columns for the new result.
                .DataSource = Nothing
                .DataSource = Sdt.Tables("OutStandReport1" & Node_ID)

                ' Widths and hidden columns are set by position, so any change to the query's
                ' column order shifts these settings.
                .Cols(0).Width = 50
                .Cols(1).Width = 250
                .Cols(2).Width = 125
                .Cols(3).Visible = False
                .Cols(4).Width = 150
                .Cols(5).Width = 100
                .Cols(6).Width = 90
                .Cols(7).Width = 90
                .Cols(8).Width = 50
                .Cols(9).Width = 200
                .Cols(10).Visible = False
                .Cols(11).Visible = False
                .Cols(12).Visible = False
                .Cols(13).Visible = False

                .Refresh()
                ' Numbers rows from 1 to Count-2, skipping the header row and the final TOTAL row.
                ' For example, 5 bills give 7 rows, and rows 1 to 5 get the numbers 1 to 5.
                For I1 As Integer = 1 To .Rows.Count - 2
                    .Item(I1, 0) = I1
                Next
                Dim Ys As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Yellow")
                With Ys
                    .BackColor = Color.Yellow
                End With
                Dim Cy As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Cyan")
                With Cy
                    .BackColor = Color.Cyan
                End With
                Dim Ws As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("White")
                With Ws
                    .BackColor = Color.White
                End With
                Dim Bs As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Blue")
                With Bs
                    .BackColor = Color.MediumPurple
                End With
                Dim Gs As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Green")
                With Gs
                    .BackColor = Color.LightGreen
                End With
                Dim Rs As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Rose")
                With Rs
                    .BackColor = Color.DeepPink
                End With
                Dim Gy As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Gray")
                With Gy
                    .BackColor = Color.LightGray
                End With
                Dim Os As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Orange")
                With Os
                    .BackColor = Color.Orange
                End With
                Dim Re As C1.Win.C1FlexGrid.CellStyle = .Styles.Add("Red")
                With Re
                    .BackColor = Color.LightPink
                End With
                ' Row 0 is painted yellow and the TOTAL row (Rno 1) cyan. Rows with Rno 0 keep
                ' their default style.
                For I = 0 To .Rows.Count - 1
                    If I = 0 Then
                        For J = 0 To .Cols.Count - 1
                            .SetCellStyle(I, J, Ys)
                        Next
                    Else
                        If Val(.Item(I, "Rno")) = 0 Then
                        ElseIf Val(.Item(I, "Rno")) = 1 Then
                            For J = 0 To .Cols.Count - 1
                                .SetCellStyle(I, J, Cy)
                            Next
                        Else
                            For J = 0 To .Cols.Count - 1
                                .SetCellStyle(I, J, Ws)
                            Next
                        End If
                    End If
                Next
                ' Moves focus to Msf so the next keys go to that grid.
                .Focus()
            End With
        ElseIf e.KeyCode = Keys.P Then
            Dim Prn As System.Drawing.Printing.PrintDocument
            Dim mytitle As String = "OUTSTANDING REPORT AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Page settings are set on the grid's own PrintDocument before PrintGrid runs, so
            ' margins (in hundredths of an inch) and portrait layout apply to the printout.
            Prn = MsfDetail.PrintParameters.PrintDocument
            With Prn.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With

            ' Fits the grid to the page width. The user sees the preview, page setup and print
            ' dialogs, and the footer shows "Page n of m".
            Me.MsfDetail.PrintGrid("OUTSTANDINGREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, mytitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog
            Dim FilNam As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            ' A cancelled dialog leaves FilNam empty, so the check below shows a message and
            ' nothing is written.
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = sfd.FileName
            End If
            sfd.Dispose()
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub

            ' Writes the summary grid to the chosen file under the sheet name OUTSTANDINGREPORT.
            MsfDetail.SaveExcel(FilNam, "OUTSTANDINGREPORT", FileFlags.IncludeFixedCells)
            ' Only when ChkRange is checked and the user answers Yes is MsfDetailExcel saved to
            ' the same file under a second sheet name.
            If ChkRange.Checked = True Then
                If MsgBox("With Details ", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "S.Solsatro") = MsgBoxResult.Yes Then
                    MsfDetailExcel.SaveExcel(FilNam, "OUTSTANDINGDETAILREPORT", FileFlags.IncludeFixedCells)
                End If
            End If
            ' StartExcel returns Nothing when Excel cannot be started. The workbook is then left
            ' on disk unopened.
            Dim XlObj = StartExcel()
            If XlObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            ' Opens the file just written and shows Excel to the user.
            XlObj.Workbooks.Open(FilNam)
            XlObj.Visible = True
        End If
    End Sub
    Private Sub MsfTrans_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsfTrans.Click
        ' Clicks on the transaction grid are ignored.
        Exit Sub
    End Sub

    Private Sub MsfTrans_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MsfTrans.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape hides the transaction grid and hands focus back to Msf.
            MsfTrans.Visible = False
            Msf.Focus()
        ElseIf e.KeyCode = Keys.P Then
            Dim Prn As System.Drawing.Printing.PrintDocument
            Dim mytitle As String = "OUTSTANDING REPORT AS ON " & Format(DtpToDate.Value, "dd/MMM/yyyy")
            ' Uses the same portrait layout and margins as the MsfDetail printout.
            Prn = MsfTrans.PrintParameters.PrintDocument
            With Prn.DefaultPageSettings
                .Landscape = False
                .Margins.Left = 50
                .Margins.Top = 100
                .Margins.Bottom = 100
                .Margins.Right = 10
            End With

            Me.MsfTrans.PrintGrid("OUTSTANDINGREPORT", PrintGridFlags.FitToPage Or PrintGridFlags.ShowPreviewDialog Or PrintGridFlags.ShowPageSetupDialog Or PrintGridFlags.ShowPrintDialog, mytitle, vbTab & vbTab & "Page {0} of {1}")
        ElseIf e.KeyCode = Keys.F4 Then
            Dim sfd As New SaveFileDialog
            Dim FilNam As String = ""
            sfd.Filter = "(*.xls)|*.xls"
            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                FilNam = sfd.FileName
            End If
            sfd.Dispose()
            If Trim(FilNam) = "" Then MsgBox("InValid File") : Exit Sub

            ' Exports only this grid as a single sheet, with no prompt for details.
            MsfTrans.SaveExcel(FilNam, "OUTSTANDINGREPORT", FileFlags.IncludeFixedCells)


            Dim XlObj = StartExcel()
            If XlObj Is Nothing Then
                MsgBox("It appears that Excel is not installed on this machine. This operation requires MS Excel to be installed on this machine.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                Exit Sub
            End If

            ' Shows the exported transactions in Excel, opened the same way as the MsfDetail
            ' export.
            XlObj.Workbooks.Open(FilNam)
            XlObj.Visible = True
        End If
    End Sub

End Class
