' FrmIncentiveMasterS: more handlers: Save (as Enter on the value does),
' View, Report (the listed incentives with their stock, through the screen's own Stocks), and the
' Enter keys of its boxes in the screen's order, as its twin FrmDiscountMaster has them.
Partial Public Class FrmIncentiveMasterS
    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call TxtValue_KeyDown(TxtValue, E1)
    End Sub

    ''' <summary>The saved incentives of the chosen lists.</summary>
    Private Sub CmdView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdView.Click
        Call FillDatas(True)
    End Sub

    ''' <summary>
    ''' The incentives that View lists (this node's SKReOrdDat), each with the stock of its
    ''' sub-product, or product when the incentive is product based, in its branch as on the
    ''' report date (this node's SKTAGCHPLUSS1, from Stocks). Ctrl+P prints it, F4 exports it.
    ''' </summary>
    Private Sub CmdReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdReport.Click
        MsfReport.Width = 1237
        MsfReport.Height = 574
        MsfReport.Top = 5
        Call FillDatas(True)
        Call Stocks("")
        Dim ReportSql As String = "Select R.BranchName,R.ProductGroup,R.SubProductName,R.IncType,R.Amount,isnull(sum(S.Pieces),0) Pieces,isnull(sum(S.GrsWeight),0) GrsWeight,isnull(sum(S.NetWeight),0) NetWeight"
        ReportSql += " from SKReOrdDat" & Trim(Node_ID) & " R inner join " & MAINDB & ".Dbo.IncentiveMaster D on D.Rno=R.Rno"
        ReportSql += " left outer join SKTAGCHPLUSS1" & Trim(Node_ID) & " S on isnull(S.Branch,0)=isnull(D.Branch,0) and ((isnull(D.SubCode,0)<>0 and S.SubCode=D.SubCode) or (isnull(D.SubCode,0)=0 and S.ProCode=D.ProCode))"
        ReportSql += " group by R.Rno,R.BranchName,R.ProductGroup,R.SubProductName,R.IncType,R.Amount order by R.BranchName,R.ProductGroup,R.SubProductName"
        Dim ConR As New SqlClient.SqlConnection(RepTranStr)
        Dim ada As New SqlClient.SqlDataAdapter(ReportSql, ConR)
        Dim ds As New DataSet
        ada.Fill(ds, "SKINCREP" & Node_ID)
        MsfReport.DataSource = Nothing
        MsfReport.DataSource = ds.Tables("SKINCREP" & Node_ID)
        MsfReport.AutoSizeCols()
        MsfReport.Visible = True
        MsfReport.Focus()
    End Sub

    ''' <summary>
    ''' Enter moves on in the screen's entry order; the hidden boxes follow their tab order. Enter
    ''' on the minimum weight works out the minimum amount as FrmDiscountMaster's does.
    ''' </summary>
    Private Sub NextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtRange.KeyDown, TxtFrWt.KeyDown, TxtToWt.KeyDown, TxtMinPcs.KeyDown, TxtMaxPcs.KeyDown, TxtMinWt.KeyDown, TxtMaxWt.KeyDown, TxtMinDpcs.KeyDown, TxtMinDWt.KeyDown, TxtMaxDWt.KeyDown, TxtSmith.KeyDown, DtpDueDate.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Select Case True
            Case sender Is TxtRange : TxtFrWt.Focus()
            Case sender Is TxtFrWt : TxtToWt.Focus()
            Case sender Is TxtToWt : CboType.Focus()
            Case sender Is TxtMinPcs : TxtMaxPcs.Focus()
            Case sender Is TxtMaxPcs : TxtRange.Focus()
            Case sender Is TxtMinWt And Val(TxtMinWt.Text) = 0 : TxtMinAmt.Text = Format(Val(Val(TxtMinPcs.Text) * Val(TxtToWt.Text)), "0.00") : TxtMinAmt.Focus()
            Case sender Is TxtMinWt : TxtMaxPcs.Focus()
            Case sender Is TxtMaxWt : TxtSmith.Focus()
            Case sender Is TxtMinDpcs : TxtMinDWt.Text = Format(Val(Val(TxtMinDpcs.Text) * Val(TxtToWt.Text)), "0.000") : TxtMinDWt.Focus()
            Case sender Is TxtMinDWt : TxtMaxDPcs.Focus()
            Case sender Is TxtMaxDWt : TxtMinAmt.Focus()
            Case sender Is TxtSmith : DtpDueDate.Focus()
            Case sender Is DtpDueDate : TxtValue.Focus()
        End Select
    End Sub
End Class
