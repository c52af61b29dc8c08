' Loads the saved repair-smith issue entries from the JewelRepairSmith table into a grid, in two
' variants. ViewShow first reads five "label:value" lines from SupSalPrint.txt into local values.
' It then queries the issue entries and binds them to the styled DataSalView grid. FillView runs
' the same query into the MsfView FlexGrid and shows only its first two columns. It also restores
' the previously selected row and keeps ViewShowTF False until binding is done.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Management

Partial Public Class FrmRepairSmithIssueMulty
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        Dim BilStr As String
        Dim LotWt As Double = 0
        Dim PurChgTot As Double = 0
        Dim PurRemTot As Double = 0
        Dim PurWstTot As Double = 0
        Dim ToWASTG As Double = 0.0
        Dim PurWRTot As Double = 0
        Dim TMPARR(5) As String
        Dim SLQRY As String = ""
        Dim I As Integer
        Dim AS_PURITY As Double

        ToWASTG = 0.0
        PurWRTot = 0
        PurWstTot = 0
        PurRemTot = 0
        PurChgTot = 0
        LotWt = 0
        Dim APPNAME As String
        Dim APPPURITY As Double
        Dim APPDATE As Date

        FileOpen(1, conset.SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        I = 0
        Dim REF As String = ""
        Do While Not EOF(1)
            I = I + 1
            conset.ap = LineInput(1)
            If I = 1 Then

                ' The value is the text after the first colon, converted implicitly. For
                ' "Purity:91.6", InStr returns 7, so Mid from 8 gives "91.6". With no colon, InStr
                ' returns 0 and the whole line is used. Non-numeric text throws a cast error.
                AS_PURITY = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf I = 2 Then
                APPPURITY = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf I = 3 Then
                APPNAME = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf I = 4 Then
                REF = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
            ElseIf I = 5 Then
                ' The fifth line is converted to a Date using the current culture, formatted as
                ' text, and converted back to a Date.
                Dim DDATE1 As Date = Mid$(conset.ap, InStr(1, conset.ap, ":") + 1)
                APPDATE = DDATE1.ToString("dd/MMM/yyyy")
            End If
        Loop
        FileClose(1)

        BilStr = " Estimate"
        BilStr = " JewelRepairSmith"
        ' Selects issue rows (RecIss='I') whose order number starts with JR, that are not marked
        ' deleted and whose entry point is this screen. Style 103 formats the date as dd/mm/yyyy,
        ' and StaffName is looked up in the operator table of the MAINDB database.
        SLQRY = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & BilStr & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JR%' and RecIss='I' and EntryPoint='REPAIR SMITH ISSUE MULTY' "

        ' Grouping collapses the several item rows of one issue into one line. SalesMan is grouped
        ' so the StaffName subquery can reference it.
        SLQRY = SLQRY + " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        ' Newest entries come first, and RecIssNo breaks ties within the same date.
        SLQRY = SLQRY + " order by RDate Desc, RecIssNo Desc"


        Dim SqlConnection1 As New SqlClient.SqlConnection
        SqlConnection1.ConnectionString = TranStr
        SqlConnection1.Open()
        Dim da As New SqlClient.SqlDataAdapter(SLQRY, SqlConnection1)
        Dim ds1 As New DataSet
        da.Fill(ds1, "SKEstsSalView" + Node_ID)
        ' Disposing the connection closes it, and the filled DataSet keeps the data.
        SqlConnection1.Dispose()
        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft 'positions content to left
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataSalView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        ''Make sure styles is applied to your DataGridView
        With DataSalView
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

            .DataSource = Nothing
            ' Clearing the DataSource first drops the previous binding before the new table is
            ' attached.
            .DataSource = ds1.Tables("SKEstsSalView" + Node_ID)
            .Refresh()

            .Columns(0).Width = 250
            ' Scrolls so the last row is shown, which with the descending sort is the oldest
            ' entry.
            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With
    End Sub


    Private Sub FillView()
        ' ViewShowTF stays False until the grid is bound and positioned, and it is set True only
        ' at the end.
        EntMode = 3
        ViewShowTF = False
        MsfView.DataSource = Nothing
        MsfView.Refresh()

        Dim CON As New SqlClient.SqlConnection
        CON.ConnectionString = TranStr
        CON.Open()

        Dim BilStr As String
        Dim SQuery As String = ""
        BilStr = " Estimate"
        BilStr = " JewelRepairSmith"

        ' The same query as ViewShow, so both grids list the same entries.
        SQuery = "select RecIssNo BillNo,CONVERT(VARCHAR(10), RDATE, 103) BillDate,Node_ID,BillNo BillNos,RefNo,YearControl,S.CusCode,branch,CashCounterCode,Rdate,(Select Top 1 Oper_SHName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=S.SalesMan) StaffName from " & BilStr & " S where isnull(de,'')<>'Y' and isnull(OrderNo,'') like 'JR%' and RecIss='I' and EntryPoint='REPAIR SMITH ISSUE MULTY' "

        SQuery = SQuery + " group by S.SalesMan,CashCounterCode,branch,RecIssNo,Rdate,Node_ID,CusCode,BillNo,RefNo,YearControl"
        SQuery = SQuery + " order by RDate Desc, RecIssNo Desc"

        Dim DA As New SqlClient.SqlDataAdapter(SQuery, CON)
        Dim DS As New DataSet
        DA.Fill(DS, "SKRepSmithIssView" + Node_ID)
        CON.Dispose()

        With MsfView
            .Visible = True
            .DataSource = Nothing
            .DataSource = DS.Tables("SKRepSmithIssView" + Node_ID)
            .Refresh()
            .Cols(0).Width = 100
            .Cols(0).TextAlign = TextAlignEnum.LeftCenter
            .Cols(1).Width = 100
            Dim i As Integer = 0
            ' Only the first two columns stay visible, and the other fetched fields remain in the
            ' bound table.
            For i = 2 To .Cols.Count - 1
                .Cols(i).Visible = False
            Next
            ' The earlier row is restored only if it still exists; for example, CurViewRow 12 with
            ' 10 rows keeps the grid's default row.
            If CurViewRow <= MsfView.Rows.Count - 1 Then MsfView.Row = CurViewRow
            .Col = 0
            MsfView.Focus()
        End With
        ViewShowTF = True
    End Sub

End Class
