' Builds and shows a bill summary list when the show option is picked, and only sets the entry
' mode when the modify option is picked. The list comes from one SQL query assembled from the
' form's filter controls. It is a UNION ALL of grouped totals from a main table, chosen by the
' view type, and grouped totals from EstSalesStone, with the same filters added to each half.
' ViewShowTF is False while the grid is being rebuilt and becomes True only after the grid is
' bound and laid out.
Imports System.Data.SqlClient
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub RadioShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioShow.Click
        ' EntMode is set to 3 before the user check, so it changes even when the method exits
        ' below without listing anything.
        EntMode = 3
        ' Val returns 0 for blank or non-numeric text, so an empty user code stops here before any
        ' layout or database work.
        If Val(lblUserCode.Text) = 0 Then Exit Sub
        FrameColl.Visible = False
        ViewShowTF = False
        ' Unbinding first leaves the grid empty if the query below throws, rather than showing the
        ' previous rows.
        DataView.DataSource = Nothing
        DataView.Refresh()
        FrameView.Visible = True
        FrameView.Width = 1245
        FrameView.Height = 650
        FrameView.Top = 0
        FrameView.Left = 0
        FrameView.Refresh()

        Dim cn As SqlConnection
        cn = New SqlConnection
        ' End Using disposes the connection, closing it even if Fill throws.
        Using cn
        cn.ConnectionString = TranStr
        cn.Open()

        Dim strsql As String = ""
        ' ORDER BOOKING is read from CboViewType but REPAIR BOOKING from CboOnlineType; either
        ' match reads JewelOrderEst, and any other combination reads EstSales.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            StrTable = " JewelOrderEst"
        Else
            StrTable = " EstSales"
        End If


        ' The time column takes the earliest UpTime in SQL style 100, keeps its right seven
        ' characters and trims them, e.g. " 2:05PM" becomes "2:05PM". Customer and operator names
        ' come from MAINDB through correlated subqueries.
        strsql = "select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.TCuscode) CusName,RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime,Node_ID,count(*) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Weight),0) GrsWt,isnull(sum(NetWeight),0) NetWt,isnull(sum(DiaWtCt),0) DiaWt,isnull(sum(StnWt),0) StnWt,isnull(sum(DiamondAmt),0) DiaAmt,isnull(sum(StoneAmt),0) StnAmt,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,"
        ' Both dates are sent as dd/MMM/yyyy text, and BETWEEN includes both ends. Rows whose de
        ' is 'Y' are left out.
        strsql = strsql & "BillType,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.TCuscode) CellNo,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.upstaff) OperatorName from " & StrTable & " S where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "

        ' The bill number range applies only when the From value is above zero. A blank To box
        ' gives 0, so "between 5 and 0" matches no rows.
        If Val(TxtSearchBillNo.Text) > 0 Then
            strsql = strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If

        If Not Trim(cbosubProductv.Text) = "" Then
            ' Combo text holds a code after a backtick, e.g. "RING`12" gives 12. With no backtick,
            ' InStr returns 0, Mid starts at 1, and Val reads the whole text.
            strsql = strsql & " and SubCode =" & Val(Mid(Trim(cbosubProductv.Text), InStr(Trim(cbosubProductv.Text), "`") + 1)) & " "
        End If
        If Not Trim(CmbParty1.Text) = "" Then
            strsql = strsql & " and TcusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        ' "ALL" or a blank node adds no filter; otherwise the node is sent as the @NodeId
        ' parameter.
        If Not Trim(CboNode.Text) = "ALL" And Not Trim(CboNode.Text) = "" Then
            strsql = strsql & " and node_id=@NodeId "
        End If
        ' Unlike the product and party filters, the user filter applies only when the text
        ' contains a backtick.
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            strsql = strsql & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If
        ' Each listed view type maps to a two-letter BillType. Any other text, including ORDER
        ' BOOKING, adds no type filter.
        If Trim(CboViewType.Text) = "SALES" Then
            strsql += " and isnull(S.Billtype,'')='SA' "
        ElseIf Trim(CboViewType.Text) = "PURCHASE" Then
            strsql += " and isnull(S.Billtype,'')='PU' "
        ElseIf Trim(CboViewType.Text) = "DEALER RETURN" Then
            strsql += " and isnull(S.Billtype,'')='DR' "
        ElseIf Trim(CboViewType.Text) = "SALES RETURN" Then
            strsql += " and isnull(S.Billtype,'')='SR' "
        ElseIf Trim(CboViewType.Text) = "BRANCH ISSUE" Then
            strsql += " and isnull(S.Billtype,'')='BI' "
        ElseIf Trim(CboViewType.Text) = "MELTING" Then
            strsql += " and isnull(S.Billtype,'')='ME' "
        ElseIf Trim(CboViewType.Text) = "ORDER DELIVERY" Then
            strsql += " and isnull(S.Billtype,'')='OD' "
        ElseIf Trim(CboViewType.Text) = "OTHER ISSUE" Then
            strsql += " and isnull(S.Billtype,'')='OI' "
        End If
        ' These ten columns give one row per bill. TCusCode and upstaff are among them because the
        ' correlated subqueries use them.
        strsql += " group by upstaff,billtype,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,RefNo,YearControl"
        ' The amount range tests each grouped bill total, and only when the From amount is
        ' nonzero.
        If Not Val(TxtFrAmt.Text) = 0 Then strsql = strsql & " having isnull(sum(Total),0) between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "

        ' This half must return the same columns in the same order as the first. Here Metal 'D'
        ' rows feed the diamond columns and other rows feed the stone columns. These four sums
        ' lack isnull, so a bill with no rows of one kind shows NULL there.
        strsql = strsql & " union all select (Select Top 1 Cusname from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.TCuscode) CusName,RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) RDATE1,LTrim(Right(CONVERT(VARCHAR(20), min(UpTime), 100),7)) UpTime,Node_ID,count(*) Item,isnull(sum(Pieces),0) Pieces,isnull(sum(Weight),0) GrsWt,isnull(sum(NetWeight),0) NetWt,sum(case when isnull(Metal,'')='D' then DiaStnWtCt end) DiaWt,sum(case when isnull(Metal,'')<>'D' then DiaStnWt end) StnWt,sum(case when isnull(Metal,'')='D' then Amount end) DiaAmt,sum(case when isnull(Metal,'')<>'D' then Amount end) StnAmt,isnull(sum(Amount),0) Amount,isnull(sum(Tax),0) Tax,isnull(sum(Total),0) Total,"
        strsql = strsql & "BillType,RefNo,YearControl,S.TCusCode,branch,CashCounterCode,Rdate,(Select Top 1 Cell from " & MAINDB & ".Dbo.Customer with (nolock) where cuscode=S.TCuscode) CellNo,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.upstaff) OperatorName from EstSalesStone S where isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "' "

        If Val(TxtSearchBillNo.Text) > 0 Then
            strsql = strsql & " and RecIssNo between " & Val(TxtSearchBillNo.Text) & " and " & Val(TxtSearchBillNoTo.Text) & " "
        End If

        If Not Trim(cbosubProductv.Text) = "" Then
            strsql = strsql & " and SubCode =" & Val(Mid(Trim(cbosubProductv.Text), InStr(Trim(cbosubProductv.Text), "`") + 1)) & " "
        End If
        If Not Trim(CmbParty1.Text) = "" Then
            strsql = strsql & " and TcusCode =" & Val(Mid(Trim(CmbParty1.Text), InStr(Trim(CmbParty1.Text), "`") + 1)) & " "
        End If
        If Not Trim(CboNode.Text) = "ALL" And Not Trim(CboNode.Text) = "" Then
            strsql = strsql & " and node_id=@NodeId "
        End If
        If InStr(Trim(cbouser.Text), "`") > 0 Then
            strsql = strsql & " and upstaff=" & Val(Mid(Trim(cbouser.Text), InStr(Trim(cbouser.Text), "`") + 1)) & " "
        End If

        ' This leaves out stone rows whose RefNo has an EstSales row in the same date range. It
        ' always checks EstSales, whichever table the first half read.
        strsql += " and refno not in(select distinct refno from EstSales where  isnull(de,'')<>'Y' and Rdate between '" & Format(DtpView.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpViewTo.Value, "dd/MMM/yyyy") & "') "


        If Trim(CboViewType.Text) = "SALES" Then
            strsql += " and isnull(S.Billtype,'')='SA' "
        ElseIf Trim(CboViewType.Text) = "PURCHASE" Then
            strsql += " and isnull(S.Billtype,'')='PU' "
        ElseIf Trim(CboViewType.Text) = "DEALER RETURN" Then
            strsql += " and isnull(S.Billtype,'')='DR' "
        ElseIf Trim(CboViewType.Text) = "SALES RETURN" Then
            strsql += " and isnull(S.Billtype,'')='SR' "
        ElseIf Trim(CboViewType.Text) = "BRANCH ISSUE" Then
            strsql += " and isnull(S.Billtype,'')='BI' "
        ElseIf Trim(CboViewType.Text) = "MELTING" Then
            strsql += " and isnull(S.Billtype,'')='ME' "
        ElseIf Trim(CboViewType.Text) = "ORDER DELIVERY" Then
            strsql += " and isnull(S.Billtype,'')='OD' "
        ElseIf Trim(CboViewType.Text) = "OTHER ISSUE" Then
            strsql += " and isnull(S.Billtype,'')='OI' "
        End If
        strsql += " group by upstaff,billtype,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,TCusCode,RefNo,YearControl"
        If Not Val(TxtFrAmt.Text) = 0 Then strsql = strsql & " having isnull(sum(Total),0) between " & Val(TxtFrAmt.Text) & " and " & Val(TxtToAmt.Text) & " "
        ' ORDER BY applies to the whole union, sorting both halves together by bill number.
        strsql += " order by RecIssNo "
        Dim da As SqlDataAdapter = New SqlDataAdapter(strsql, cn)
        ' The parameter is always added; when no node filter was appended, the SQL simply does not
        ' reference it.
        da.SelectCommand.Parameters.AddWithValue("@NodeId", Trim(CboNode.Text))
        Dim ds As New DataSet
        ' The table name is suffixed with Node_ID, and the grid binds by that same name below.
        da.Fill(ds, "SKSalesView" & Node_ID)
        Dim dgvCellStyle As DataGridViewCellStyle
        ' This is the grid's own style object, so changing it changes the headers. Setting the
        ' local to Nothing afterwards only drops the reference.
        dgvCellStyle = DataView.ColumnHeadersDefaultCellStyle
        dgvCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
        dgvCellStyle.Font = New Font(dgvCellStyle.Font.FontFamily, 10, dgvCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        dgvCellStyle = Nothing
        Dim RowCellStyle As DataGridViewCellStyle
        RowCellStyle = DataView.DefaultCellStyle
        RowCellStyle.Font = New Font(RowCellStyle.Font.FontFamily, 10, RowCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        RowCellStyle = Nothing
        With DataView
            .Height = 350
            .Width = 1225
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = ds.Tables("SKSalesView" & Node_ID)
            .Refresh()
            ' Widths are set by position, matching the union's column order: 0 CusName, 3 UpTime,
            ' 4 Node_ID, 5 Item, 6 Pieces.
            .Columns(0).Width = 250
            .Columns(3).Width = 75
            .Columns(4).Width = 75
            .Columns(5).Width = 75
            .Columns(6).Width = 75
            ' Scrolls to the last row, which holds the highest bill number. The guard avoids
            ' setting an index on an empty grid.
            If .RowCount > 0 Then .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        End Using
        ' This is reached only if nothing above threw.
        ViewShowTF = True
    End Sub

    Private Sub RadioModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioModify.Click
        ' This handler only sets EntMode; the layout and grid stay as they were.
        EntMode = 2
    End Sub

End Class
