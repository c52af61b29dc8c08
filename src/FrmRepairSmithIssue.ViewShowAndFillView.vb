' Loads the list of repair smith issue entries from the transaction database into two grids.
' ViewShow first reads up to five colon-separated values from SupSalPrint.txt in SKCurDir. It then
' runs the issue query and binds the result to the DataSalView grid with bold fonts and
' alternating row colours. FillView runs the same query into the MsfView flex grid, shows only its
' first two columns and returns to CurViewRow. It sets EntMode to 3 and keeps ViewShowTF False
' until the grid is rebound.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class FrmRepairSmithIssue
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim SS As String = ""
        Dim A(5) As String
        Dim Small As Double = 0
        Dim CmpSale, Qty5Grm, Tot As Double
        Dim CmpPct As Double = 0
        Dim Qty5Pcs, GrmCst, ST As Double
        Dim str As String
        Dim end_date As Date
        CmpSale = 0
        Qty5Grm = 0
        Qty5Pcs = 0
        Small = 0
        CmpPct = 0
        CmpSale = 0
        Qty5Grm = 0
        Tot = 0
        ' The file is opened as number 1 and stays open for the read loop until FileClose releases
        ' that number.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        Dim FNo As Integer = 0
        Dim TStr As String
        TStr = ""
        While Not EOF(1)
            FNo = FNo + 1
            ap = LineInput(1)
            If FNo = 1 Then
                ' Each value is the text after the first colon, so "Rate:125.5" gives "125.5". If
                ' a line has no colon, InStr returns 0, Mid starts at 1 and the whole line is
                ' taken. Lines past the fifth are read but ignored.
                GrmCst = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf FNo = 2 Then
                ST = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf FNo = 3 Then
                str = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf FNo = 4 Then
                TStr = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf FNo = 5 Then
                Dim d As Date = Mid(ap, InStr(1, ap, ":") + 1)
                ' The date is turned into text and implicitly converted back to Date, which drops
                ' any time part.
                end_date = d.ToString("dd/MMM/yyyy")
            End If
        End While
        Dim FF(0) As Integer
        FF(0) = 1
        FileClose(FF)
        Dim AddStr As String
        AddStr = " Estimate"
        ' Only this second assignment takes effect, so the query reads from the JewelRepairSmith
        ' table.
        AddStr = " JewelRepairSmith"
        ' Keeps issue rows that are not flagged deleted, whose order number starts with JR and
        ' whose entry point is the repair smith issue. The subquery takes the first short operator
        ' name matching the salesman code.
        SS = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & AddStr & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JR%' and RecIss='I' and EntryPoint='REPAIR SMITH ISSUE' "
        ' Grouping on every selected column collapses repeated rows of one issue into a single
        ' grid row.
        SS = SS & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        ' Newest date first, with ties broken by the higher issue number.
        SS = SS & " order by RDate Desc, RecIssNo Desc"
        Dim PC As New SqlConnection
        PC.ConnectionString = TranStr
        PC.Open()
        Dim adapsal As New SqlDataAdapter(SS, PC)
        Dim DsSale As New DataSet
        ' The table name carries Node_ID, and the same name selects the table when binding.
        adapsal.Fill(DsSale, "SKEstsSalView" + Node_ID)
        PC.Close()

        Dim DgvFormatStyle As DataGridViewCellStyle = DataSalView.ColumnHeadersDefaultCellStyle
        DgvFormatStyle.Alignment = DataGridViewContentAlignment.TopLeft
        DgvFormatStyle.Font = New Font(DgvFormatStyle.Font.FontFamily, 10, DgvFormatStyle.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        ' Only the local references are cleared, because the styles were changed in place on the
        ' grid.
        DgvFormatStyle = Nothing
        Dim DgvCellStyle2 As DataGridViewCellStyle = DataSalView.DefaultCellStyle
        DgvCellStyle2.Font = New Font(DgvCellStyle2.Font.FontFamily, 10, DgvCellStyle2.Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        DgvCellStyle2 = Nothing
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = Nothing
            .DataSource = DsSale.Tables("SKEstsSalView" + Node_ID)
            .Refresh()
            .Columns(0).Width = 250
            ' Makes the last row, which is the oldest issue under the descending order, the first
            ' one displayed.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
    End Sub
    Private Sub FillView()
        EntMode = 3
        ' Stays False while the grid is rebound and is set True only after the row and focus are
        ' restored.
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()
        Dim PC As New SqlConnection
        PC.ConnectionString = TranStr
        PC.Open()
        Dim SSQL As String = ""
        Dim Tit As String
        Tit = " JewelRepairSmith"
        Dim I As Integer
        SSQL = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & Tit & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JR%' and RecIss='I' and EntryPoint='REPAIR SMITH ISSUE' "
        SSQL = SSQL & " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        SSQL = SSQL & " order by RDate Desc, RecIssNo Desc"
        Dim adapsal As New SqlDataAdapter(SSQL, PC)
        Dim DsSale As New DataSet
        adapsal.Fill(DsSale, "SKRepSmithIssView" + Node_ID)
        PC.Close()
        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = DsSale.Tables("SKRepSmithIssView" + Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            I = 0
            ' Columns from index 2 onward stay bound but hidden.
            For I = 2 To .Cols.Count - 1
                .Cols(I).Visible = False
            Next

            ' The saved row is restored only if it still exists. For example, CurViewRow 12 with
            ' 10 rows leaves the current row unchanged.
            If CurViewRow <= .Rows.Count - 1 Then .Row = CurViewRow
            .Col = 0

            .Focus()
        End With
        ViewShowTF = True
    End Sub
End Class
