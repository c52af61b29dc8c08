' Lists saved issue bills between two dates in the view grid, optionally filtered by bill total.
' FillView builds one SQL query joining OthIssue and SalesStone, fills a DataSet and binds it to
' MsfView. The Show and Modify radio buttons both reload the list through FillView.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

#Region "View Records"

    Private Sub FillView()
        ' The mode is set before the user check, so it is already 3 even when the method exits
        ' early.
        EntMode = 3
        If Val(lblUserCode.Text) = 0 Then Exit Sub
        ' Stays False while the grid reloads and becomes True only at the end, so it remains False
        ' if the query throws.
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()

        Dim Cn As New SqlConnection
        Cn.ConnectionString = TranStr
        Cn.Open()

        Dim StrSql As String = ""

        CboViewType.Text = CboOnlineType.Text
        Dim TblBName As String = " OthIssue"

        ' Grouping collapses line rows into one row per bill, so the HAVING filter compares each
        ' bill's summed Total.
        StrSql = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & TblBName & " S where isnull(de,'')<>'Y' and Rdate between @FrDate and @ToDate "
        StrSql += " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"
        ' A blank or zero from-amount gives Val 0, so the amount filter and its parameters are
        ' left out together.
        If Val(TxtFrAmt.Text) <> 0 Then
            StrSql += " having isnull(sum(Total),0) between @FrAmt and @ToAmt "
        End If
        StrSql += " union select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from SalesStone S where isnull(de,'')<>'Y' and Rdate between @FrDate and @ToDate "
        ' SalesStone bills are skipped when their RefNo appears on a non-deleted Sales row.
        StrSql += " and refno not in(select distinct refno from Sales where  isnull(de,'')<>'Y')"
        StrSql += " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,BillNo,RefNo,YearControl"
        If Val(TxtFrAmt.Text) <> 0 Then
            StrSql += " having isnull(sum(Total),0) between @FrAmt and @ToAmt "
        End If

        ' This ORDER BY applies to the whole UNION, so the newest bills from both tables come
        ' first.
        StrSql += " order by RDate Desc, RecIssNo Desc"

        Dim Da As New SqlDataAdapter(StrSql, Cn)
        Da.SelectCommand.Parameters.AddWithValue("@FrDate", DtpView.Value.Date)
        Da.SelectCommand.Parameters.AddWithValue("@ToDate", DtpViewTo.Value.Date)
        If Val(TxtFrAmt.Text) <> 0 Then
            Da.SelectCommand.Parameters.AddWithValue("@FrAmt", Val(TxtFrAmt.Text))
            Da.SelectCommand.Parameters.AddWithValue("@ToAmt", Val(TxtToAmt.Text))
        End If
        Dim Ds As New DataSet
        Try
            Da.Fill(Ds, "SKSalesView" & Node_ID)
        Finally
            Cn.Close()
        End Try
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKSalesView" & Node_ID)
            .Refresh()

            ' Only the bill number and the dd/mm/yyyy date are shown; the other columns stay in
            ' the bound table but are hidden.
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter

            .Cols(1).Width = 100

            Dim ii As Integer = 0
            For ii = 2 To .Cols.Count - 1
                .Cols(ii).Visible = False
            Next
            ' Puts the cursor back on the previously selected row if that row still exists after
            ' the reload.
            If CurViewRow <= MsfView.Rows.Count - 1 Then
                MsfView.Row = CurViewRow
            End If
            MsfView.Col = 0
            MsfView.Focus()
        End With
        ViewShowTF = True
    End Sub


    Private Sub RadioShow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioShow.Click
        FillView()
    End Sub

    Private Sub RadioModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioModify.Click
        EntMode = 2
        FillView()
    End Sub

#End Region

End Class
