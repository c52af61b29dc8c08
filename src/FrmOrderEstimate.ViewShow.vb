' Loads a saved bill's collection totals and line items into two grids on the order estimate form.
' ViewShow reads the bill's reference number, bill number, bill type, year control and date from a
' text file, matching each field to its line position. It then runs two queries with those values
' and binds the results to DataColl and DataSalView. Finally it places FrameColl at the top-left
' of the form so both grids show. Nothing happens unless ViewShowTF is True.
Partial Public Class FrmOrderEstimate
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        If ViewShowTF = False Then Exit Sub
        Dim Str As String = ""
        Dim ArrNo(10) As String
        Dim RbTag As Double = 0
        Dim Weights As Double = 0
        Dim NetWt As Double = 0
        Dim StnWt As Double = 0
        Dim Qty As Double = 0
        Dim XNo As Integer
        Dim MMRms As Double
        Dim MMTime As DateTime
        RbTag = 0
        Weights = 0
        NetWt = 0
        StnWt = 0
        MMRms = 0
        ' The file is read line by line as "label:value" pairs, and the line number decides which
        ' variable each value goes into. Any lines after the fifth are read but ignored.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        XNo = 0
        StrYearControl = ""
        While Not EOF(1)
            XNo = XNo + 1
            ap = LineInput(1)
            If XNo = 1 Then
                ' Takes the text after the first colon, so "RefNo:125" gives "125". If there is no
                ' colon, InStr returns 0 and Mid starts at 1, which keeps the whole line.
                StrRefNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf XNo = 2 Then
                StrBillNo = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf XNo = 3 Then
                StrBillType = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf XNo = 4 Then
                StrYearControl = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf XNo = 5 Then
                ' The fifth line's value is converted to a DateTime on assignment. It is then
                ' formatted as dd/MMM/yyyy and converted back, which drops any time part, so the
                ' date can be matched against rdate below.
                MMTime = Mid(ap, InStr(1, ap, ":") + 1)
                StrBillDate = CDate(MMTime.ToString("dd/MMM/yyyy"))
            End If
        End While
        FileClose(1)
        ' Either combo box can select the order table. The chosen name is placed after "from" in
        ' the line-item query.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            StrTable = " JewelOrderEst"
        Else
            StrTable = " EstSales"
        End If
        ' Sums Amount for each RecIss and flag pair and looks up the flag's description in the
        ' main database. Rows marked de='Y' are left out. Val turns non-numeric reference and bill
        ' numbers into 0.
        Str = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' group By RecIss,Flag Order by Details "
        Dim cn As SqlClient.SqlConnection = New SqlClient.SqlConnection
        cn.ConnectionString = TranStr
        cn.Open()
        DataSalView.Visible = True
        DataColl.Visible = True
        Dim adapter As New SqlClient.SqlDataAdapter(Str, cn)
        adapter.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(StrYearControl))
        Dim ds As New DataSet
        ' Node_ID is added to the table name, and the same name is used later to get the table
        ' back for binding.
        adapter.Fill(ds, "SKOnlColView" & Node_ID)
        cn.Close()
        With Me.DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With Me.DataColl.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With Me.DataColl
            ' Setting DataSource to Nothing before rebinding makes the grid rebuild its columns
            ' from the new table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' The column indexes follow the select list: Amounts, RecIss, Flags (hidden) and
            ' Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' Returns the bill's line items in RecIss then StoneLine order. Item and salesman names
        ' are looked up in the main database.
        Str = "select (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=C.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan) SalesName,Remarks from " & StrTable & " C where refno=" & Val(StrRefNo) & " and RecIssNo=" & Val(StrBillNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & StrBillDate.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "
        Dim cn1 As SqlClient.SqlConnection = New SqlClient.SqlConnection
        cn1.ConnectionString = TranStr
        cn1.Open()
        Dim adapter1 As New SqlClient.SqlDataAdapter(Str, cn1)
        adapter1.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(StrYearControl))
        Dim ds1 As New DataSet
        adapter1.Fill(ds1, "SKOnlSalView" & Node_ID)
        cn1.Close()
        With Me.DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With
        With Me.DataSalView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With Me.DataSalView
            .DataSource = Nothing
            .Width = 815
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds1.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is ItemName, so it gets the widest column.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
        With Me.FrameColl
            .Visible = True
            .Top = 0
            .Width = 1250
            .Height = 205
            .Left = 0
            .Refresh()
        End With


    End Sub
End Class
