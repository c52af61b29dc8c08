' Shows the bill named in SupSalPrint.txt in two grids. ViewShow reads the file's first five lines
' as reference number, issue number, bill type, year and date, taking the text after each line's
' first colon. It then runs two queries with those values as parameters: payment totals from
' collection go into DataColl, and item lines from Sales or JewelOrder go into DataSalView. A
' caller writes the file and sets ViewShowTF before calling, and the slip printer reads both grids
' afterwards.
Imports System.Data.SqlClient

Partial Public Class FrmOrderDelivery

    Inherits System.Windows.Forms.Form

#Region "Controls"
#End Region

#Region "GridView Display"

    Private Sub ViewShow()
        ' Does nothing until ViewShowTF has been set.
        If ViewShowTF = False Then Exit Sub
        Dim Sqlstring As String
        Dim SqlConn As SqlConnection
        Dim SqlCmd As SqlDataAdapter
        Dim dsView As DataSet
        Dim datevalue, fromdate As Date
        Dim no As Integer
        Dim BillType As String
        Dim tAmount, tGrsWt, tNetWt, tdiawt, tStnwt, FinalTot As Double
        Dim fromno, SalNo As Double
        Dim sTit() As String
        Sqlstring = ""
        ReDim sTit(5)
        tGrsWt = 0 : tNetWt = 0 : tdiawt = 0 : tStnwt = 0 : tAmount = 0
        tGrsWt = 0 : tNetWt = 0 : tdiawt = 0 : tStnwt = 0 : FinalTot = 0

        Dim TranYear As String
        Dim TT As String
        'Open File
        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        no = 0
        TranYear = ""
        Do While Not EOF(1)
            ' Lines are matched by position, not by their label; any line after the fifth is read
            ' and ignored.
            no = no + 1
            conset.ap = LineInput(1)
            If no = 1 Then
                ' With "RefNo       :12", InStr finds the colon at 13 and Mid from 14 gives "12".
                ' A line with no colon gives InStr 0, so the whole line, label included, reaches
                ' CDbl, which raises on non-numeric text.
                fromno = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))

            ElseIf no = 2 Then
                SalNo = CDbl(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))

            ElseIf no = 3 Then
                BillType = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)

            ElseIf no = 4 Then
                TranYear = Mid(conset.ap, InStr(1, conset.ap, ":") + 1)

            ElseIf no = 5 Then
                datevalue = CDate(Mid(conset.ap, InStr(1, conset.ap, ":") + 1))
                ' Formatting to day/month-name/year and parsing back drops the time of day, so the
                ' date compares as midnight.
                fromdate = CDate(datevalue.ToString("dd/MMM/yyyy"))

            End If
        Loop
        FileClose(1)
        ' The booking views read from JewelOrder and every other view reads from Sales.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            TT = " JewelOrder"
        Else
            TT = " Sales"
        End If
        '------------------- Sql collection ---------------------------
        Sqlstring = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & conset.MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate group By RecIss,Flag Order by Details "
        SqlConn = New SqlConnection
        SqlConn.ConnectionString = conset.TranStr
        ' Each query uses its own connection, closed right after Fill; the DataSet keeps the rows
        ' once the connection is closed.
        SqlConn.Open()
        DataSalView.Visible = True
        DataColl.Visible = True

        SqlCmd = New SqlDataAdapter(Sqlstring, SqlConn)
        With SqlCmd.SelectCommand.Parameters
            .AddWithValue("@RefNo", Val(fromno))
            .AddWithValue("@RecIssNo", Val(SalNo))
            .AddWithValue("@YearControl", Trim(TranYear))
            ' The date is sent as text in the same day/month-name/year form, so the server
            ' converts it when comparing with rdate.
            .AddWithValue("@RDate", fromdate.ToString("dd/MMM/yyyy"))
        End With
        dsView = New DataSet
        ' The table name carries Node_ID, so each node fills a table under its own name.
        SqlCmd.Fill(dsView, "SKOnlColView" & conset.Node_ID)
        SqlConn.Close()
        With DataColl
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            With .DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            ' Unbinding first makes the grid rebuild its columns from the new table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = dsView.Tables("SKOnlColView" & conset.Node_ID)
            .Refresh()
            ' Widths are set by index, so they depend on the column order of the select above.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            ' Columns follow the select order: Amounts, RecIss, Flags, Details. The raw flag is
            ' hidden and its detail is shown instead.
            .Columns(2).Visible = False
            .Columns(3).Width = 200


            ' The row-count guard is needed because an empty grid has no row to scroll to.
            If .RowCount > 0 Then .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        '------------------ Sql sALES ------------------------------
        Sqlstring = "select (select Top 1 SubProName from " & conset.MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,(Select Top 1 OperName from " & conset.MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan) SalesName,Remarks from " & TT & " C with (nolock) where refno=@RefNo and RecIssNo=@RecIssNo and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order by RecIss,StoneLine "

        Dim SqlCmd11 As SqlDataAdapter
        Dim dsView11 As DataSet

        Dim SqlConn11 As SqlConnection
        SqlConn11 = New SqlConnection
        SqlConn11.ConnectionString = conset.TranStr
        SqlConn11.Open()

        SqlCmd11 = New SqlDataAdapter(Sqlstring, SqlConn11)
        With SqlCmd11.SelectCommand.Parameters
            .AddWithValue("@RefNo", Val(fromno))
            .AddWithValue("@RecIssNo", Val(SalNo))
            .AddWithValue("@YearControl", Trim(TranYear))
            .AddWithValue("@RDate", fromdate.ToString("dd/MMM/yyyy"))
        End With
        dsView11 = New DataSet
        ' The same four parameter values as the collection query are used, so both grids describe
        ' the same bill.
        SqlCmd11.Fill(dsView11, "SKOnlSalView" & conset.Node_ID)
        SqlConn11.Close()
        With DataSalView
            With .ColumnHeadersDefaultCellStyle
                .Alignment = DataGridViewContentAlignment.TopLeft
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With

            With .DefaultCellStyle
                .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            End With
            .DataSource = Nothing
            ' The width is fixed here, so the sales grid keeps this size whatever the designer
            ' set.
            .Width = 815

            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = dsView11.Tables("SKOnlSalView" & conset.Node_ID)

            .Refresh()
            ' Column 0 is ItemName.
            .Columns(0).Width = 250
            ' Scrolling to the last row shows the most recently added line.
            If .RowCount > 0 Then .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' The panel is placed at the top-left corner of the form and sized to 1250 by 205, and it
        ' is made visible only after both grids are filled.
        With FrameColl
            .Visible = True
            .Top = 0
            .Width = 1250
            .Height = 205
            .Left = 0
            .Refresh()
        End With
    End Sub
#End Region

End Class
