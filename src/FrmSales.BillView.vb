' Loads the receipt and payment lines and the item lines of one saved bill from the transaction
' database and shows them in two grids inside a collection frame. ViewShow reads five header
' values from a text file in the program directory: a reference number, an issue number, a name, a
' year-control value and a date. It then picks the item table from the view-type selections and
' runs two queries filtered by those values, binding one result to each grid. It relies on
' form-level state: ViewShowTF, SKCurDir, MAINDB, TranStr, Node_ID and the line buffer ap.
Imports System.Data.SqlClient
Imports System.Math
Imports System.Data.DataTable
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Partial Public Class FrmSales
    Inherits System.Windows.Forms.Form

    Private Sub ViewShow()
        ' When ViewShowTF is False the method returns before reading the file or touching either
        ' grid.
        If ViewShowTF = False Then Exit Sub
        Dim DiffDate As Date
        Dim SteRat As Double

        Dim ROrd As Double
        Dim RIssNo As Double
        Dim sql As String = ""
        Dim w(5) As String

        Dim i As Integer
        Dim Nme As String
        Dim Nme1 As String

        Dim Aws, FNos, RecIss As String

        Dim CTax As Double
        Dim TpCost As Double

        Dim Dd As Date
        Dim TRd, TWt, TPcs, tamt, stT As Double
        Dim TRd1, TWt1, TPcs1, tamt1, stT1, stT2, stT3 As Double
        Dim OnlineTag, Online As Boolean
        Dim TransNos As String
        Dim DaVal As Double
        Dim Sa As Double
        Dim EW As Double
        Dim StNm As String
        Dim DValue As Date

        TWt = 0
        TPcs = 0
        tamt = 0
        TRd = 0
        stT = 0

        TWt = 0
        TPcs = 0
        tamt = 0
        TRd = 0
        stT1 = 0


        ' Each line's value is the text after its first colon, so a line "X:1523" gives 1523. Only
        ' lines one to five are used and later lines are ignored. A line with no colon yields the
        ' whole line, because InStr returns 0 and Mid then starts at position 1. If the file has
        ' fewer lines, the unread values keep their defaults.
        FileOpen(1, SKCurDir & "\SupSalPrint.txt", OpenMode.Input, OpenAccess.Read, , Len(1))
        i = 0
        Nme1 = ""
        While Not EOF(1)
            i = i + 1

            ap = LineInput(1)
            If i = 1 Then
                ROrd = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf i = 2 Then
                RIssNo = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf i = 3 Then
                Nme = Mid(ap, InStr(1, ap, ":") + 1)
            ElseIf i = 4 Then
                Nme1 = Mid(ap, InStr(1, ap, ":") + 1)

            ElseIf i = 5 Then
                ' The date text is parsed, and Dd is rebuilt from its day-month-year form so that
                ' any time part is dropped.
                DValue = Mid(ap, InStr(1, ap, ":") + 1)
                Dd = DValue.ToString("dd/MMM/yyyy")
            End If
        End While
        FileClose(1)

        ' ORDER BOOKING in the view type or REPAIR BOOKING in the online type reads items from
        ' JewelOrder, and every other case reads them from Sales. The name is spliced into the
        ' second query.
        If Trim(CboViewType.Text) = "ORDER BOOKING" Or Trim(CboOnlineType.Text) = "REPAIR BOOKING" Then
            TransNos = " JewelOrder"
        Else
            TransNos = " Sales"
        End If

        ' Sums Amount for each RecIss and flag pair, skipping rows whose de is 'Y', and sorts by
        ' the flag description looked up in the main database. Val forces the reference and issue
        ' numbers to numbers. Only the year-control value goes in as a parameter.
        sql = "select sum(Amount) Amounts,RecIss,flag Flags,(Select flagdetail from " & MAINDB & ".Dbo.Flag with (nolock) where flag=c.flag COLLATE Latin1_General_CI_AI) Details from collection C with (nolock) where refno=" & Val(ROrd) & " and RecIssNo=" & Val(RIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & Dd.ToString("dd/MMM/yyyy") & "' group By RecIss,Flag Order by Details "

        Dim con2 As SqlClient.SqlConnection
        con2 = New SqlClient.SqlConnection
        con2.ConnectionString = TranStr

        DataSalView.Visible = True
        DataColl.Visible = True


        Dim da1 As SqlClient.SqlDataAdapter
        Dim ds1 As DataSet

        ' Fill opens and closes the connection itself, so con2 is never opened explicitly.
        da1 = New SqlClient.SqlDataAdapter(sql, con2)
        da1.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(Nme1))
        ds1 = New DataSet
        ' Suffixing the table name with Node_ID keeps it distinct per node.
        da1.Fill(ds1, "SKOnlColView" & Node_ID)

        With DataColl.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

        End With
        With DataColl.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataColl
            ' Clearing DataSource before rebinding makes the grid rebuild its columns from the new
            ' table.
            .DataSource = Nothing
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds1.Tables("SKOnlColView" & Node_ID)
            .Refresh()

            ' Column indexes follow the select list: Amounts, RecIss, the hidden Flags, then
            ' Details.
            .Columns(0).Width = 100
            .Columns(1).Width = 35
            .Columns(2).Visible = False
            .Columns(3).Width = 200

            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' Item lines come from the chosen table with the same filters. The item and salesman names
        ' are looked up in the main database, and rows are ordered by RecIss and then StoneLine.
        sql = "select (select Top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=C.SubCode) ItemName,TagId,Pieces,Weight,NetWeight,Rate,Amount,Tax,Total,DiaWtCt,StnWt,DiamondAmt,StoneAmt,BillType,RecIss,Purity,Wastage,LessWeight,MakCharge,HM,Others,WasFix,WasGm,WasPcs,WasPer,McFix,McGm,McPcs,McPer,HMFix,HMGm,HMPcs,HMPer,GRate,SRate,OpenCloseSet,(Select Top 1 OperName from " & MAINDB & ".Dbo.Operator with (nolock) where Oper_code=C.SalesMan) SalesName,Remarks,C.SubCode from " & TransNos & " C with (nolock) where refno=" & Val(ROrd) & " and RecIssNo=" & Val(RIssNo) & " and yearcontrol=@YearControl and isnull(de,'')<>'Y' and rdate='" & Dd.ToString("dd/MMM/yyyy") & "' Order by RecIss,StoneLine "

        Dim con1 As SqlClient.SqlConnection
        con1 = New SqlClient.SqlConnection
        con1.ConnectionString = TranStr
        Dim da As SqlClient.SqlDataAdapter
        Dim ds As DataSet

        da = New SqlClient.SqlDataAdapter(sql, con1)
        da.SelectCommand.Parameters.AddWithValue("@YearControl", Trim(Nme1))
        ds = New DataSet
        da.Fill(ds, "SKOnlSalView" & Node_ID)

        With DataSalView.ColumnHeadersDefaultCellStyle
            .Alignment = DataGridViewContentAlignment.TopLeft
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)

        End With
        With DataSalView.DefaultCellStyle
            .Font = New Font(.Font.FontFamily, 10, .Font.Style Or FontStyle.Bold, GraphicsUnit.Point)
        End With

        With DataSalView
            .DataSource = Nothing
            .Width = 815
            .RowsDefaultCellStyle.BackColor = Color.PowderBlue
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .DataSource = ds.Tables("SKOnlSalView" & Node_ID)
            .Refresh()

            ' Column 0 is ItemName, widened for long product names.
            .Columns(0).Width = 250

            .FirstDisplayedScrollingRowIndex = .RowCount - 1
        End With

        ' The frame is pinned to the form's top-left corner at a fixed size so that both grids are
        ' visible.
        With FrameColl
            .Visible = True
            .Top = 0
            .Width = 1250
            .Height = 205
            .Left = 0
            .Refresh()
        End With


    End Sub

End Class
