' ViewShow reads a reference number, serial number, type, year control and date from
' SupSalPrint.txt, one per line. It then runs two queries against the TranStr database, both
' filtered on those values and excluding rows marked de='Y'. The first query gives collection
' totals for the DataColl grid. The second gives line items from JewelOrder or Sales for the
' DataSalView grid. Both grids are restyled and bound, and FrameColl is then shown across the top
' of the form.
Imports System.Data.SqlClient
Partial Public Class FrmOtherIssue
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        ' Nothing is loaded unless ViewShowTF was set beforehand.
        If ViewShowTF = False Then Exit Sub
        Dim Rdate As Date
        Dim SqlStr As String
        Dim VstrArr() As String
        Dim Ref, SlNo As Double
        Dim vType As String
        Dim Cashopenbal, CashRec, CashIss, OthIss, Cashclo, ChqIssue As Double
        SqlStr = "" : ReDim VstrArr(5)
        Cashopenbal = 0 : CashRec = 0 : CashIss = 0 : Cashclo = 0 : OthIss = 0
        Cashopenbal = 0 : CashRec = 0 : CashIss = 0 : Cashclo = 0 : ChqIssue = 0
        ' Each line is expected as "label:value", and only the text after the first colon is kept.
        ' For example, "Ref:125" gives InStr 4, and Mid from position 5 gives "125".
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim Ci As Integer = 0
        Dim MYear As String = ""
        Do While Not EOF(1)
            Ci = Ci + 1
            ' The file's lines are read one by one into VouNo, and Ci tracks the line number.
            ' Lines after the fifth are read but ignored.
            VouNo = LineInput(1)
            If Ci = 1 Then
                Ref = CDbl(Mid(VouNo, InStr(1, VouNo, ":", CompareMethod.Binary) + 1))
            ElseIf Ci = 2 Then
                SlNo = CDbl(Mid(VouNo, InStr(1, VouNo, ":", CompareMethod.Binary) + 1))
            ElseIf Ci = 3 Then
                vType = Mid(VouNo, InStr(1, VouNo, ":", CompareMethod.Binary) + 1)
            ElseIf Ci = 4 Then
                MYear = Mid(VouNo, InStr(1, VouNo, ":", CompareMethod.Binary) + 1)
            ElseIf Ci = 5 Then
                ' The date is formatted as dd/MMM/yyyy and parsed again, which drops any time part
                ' before it is used as a filter.
                Rdate = CDate(CDate(Mid(VouNo, InStr(1, VouNo, ":", CompareMethod.Binary) + 1)).ToString("dd/MMM/yyyy"))
            End If
        Loop
        FileClose(1)
        Dim SS As String = ""
        ' JewelOrder is read when the view type is ORDER BOOKING or the online type is REPAIR
        ' BOOKING; otherwise Sales is read. The leading space keeps the table name apart from
        ' "from" in the SQL.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then SS = " JewelOrder" Else SS = " Sales"

        ' Amounts are summed per RecIss and flag. Each flag's description is looked up in MAINDB's
        ' Flag table, and rows are sorted by that description.
        SqlStr = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details" & _
                         " from collection C with (nolock) where refno=" & Val(Ref) & " and RecIssNo=" & Val(SlNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate group By RecIss,Flag Order by Details "

        Dim ACn As New SqlConnection
        ACn.ConnectionString = TranStr
        ACn.Open()
        DataSalView.Visible = True : DataColl.Visible = True

        Dim Ada As New SqlDataAdapter(SqlStr, ACn)
        Ada.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(MYear))
        ' The date goes to SQL Server as dd/MMM/yyyy text, matching the format built above.
        Ada.SelectCommand.Parameters.AddWithValue("@RDate", Rdate.ToString("dd/MMM/yyyy"))

        Dim DtSet As New DataSet

        ' The table name is suffixed with Node_ID, and the grid binds to it by that same name
        ' below.
        Ada.Fill(DtSet, "SKOnlColView" & Node_ID)
        ACn.Dispose()

        With DataColl
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, .ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 10, .DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = DtSet.Tables("SKOnlColView" & Node_ID)
            .Refresh()
            ' Column indexes follow the select order: Amounts, RecIss, Flags (hidden), Details.
            .Columns(0).Width = 100 : .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200
            ' The grid scrolls so its last row is visible.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

        End With
        ' Item and salesman names are looked up from MAINDB by SubCode and SalesMan. Rows are
        ' ordered by RecIss, then StoneLine.
        SqlStr = "select (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan) SalesName,Remarks from " & SS & " C with (nolock) where refno=" & Val(Ref) & " and RecIssNo=" & Val(SlNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate=@RDate Order by RecIss,StoneLine "
        Dim BCn As New SqlConnection
        BCn.ConnectionString = TranStr
        BCn.Open()
        Dim BDpt As New SqlDataAdapter(SqlStr, BCn)
        BDpt.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(MYear))
        BDpt.SelectCommand.Parameters.AddWithValue("@RDate", Rdate.ToString("dd/MMM/yyyy"))
        Dim BDtSet As New DataSet

        BDpt.Fill(BDtSet, "SKOnlSalView" & Node_ID)
        BCn.Dispose()

        With DataSalView
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            .ColumnHeadersDefaultCellStyle.Font = New Font(.ColumnHeadersDefaultCellStyle.Font.FontFamily, 10, .ColumnHeadersDefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 10, .DefaultCellStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
            .DataSource = Nothing
            .Width = 815
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = BDtSet.Tables("SKOnlSalView" & Node_ID)
            .Refresh()
            ' Column 0 is ItemName, the first column selected.
            .Columns(0).Width = 250
            .FirstDisplayedScrollingRowIndex = .RowCount - 1

        End With

        With FrameColl
            ' The frame holding both grids is pinned to the top-left corner at a fixed size.
            .Visible = True : .Top = 0 : .Width = 1250 : .Height = 205 : .Left = 0
            .Refresh()
        End With

    End Sub
End Class
