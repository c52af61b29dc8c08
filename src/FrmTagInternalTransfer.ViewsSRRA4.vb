' Builds a tag report from this node's SKTAGPLUS work table and shows it in the Msf grid. A SELECT
' INTO groups the rows into a per-node SKTAGRep table by date, tag, branch, sub-product and maker.
' That table is then read back with product and sub-product heading rows and total rows joined in
' by UNION ALL. Each row carries an Sno code for its kind, and that code drives both the sort
' order and the row colour. Because both work tables are suffixed with Node_ID, each node keeps
' its own copies.
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Resources

Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form

    Public Sub ViewsSRRA4(ByVal StrFilt As String)
        Dim frst As Boolean
        Dim Conn As New SqlClient.SqlConnection
        Dim DaV As SqlClient.SqlDataAdapter
        Dim DsV As DataSet
        Dim SqlStr As String
        Dim Tbs As String = TRANDB & ".Dbo."
        Dim MSingleM As String
        Conn.ConnectionString = TranStr
        SqlStr = ""
        ' SKCLEAR gets the same table name that the SELECT INTO below creates, because SELECT INTO
        ' only works when no table of that name exists yet.
        SKCLEAR("SKTAGRep" & Trim(Node_ID), RepTranCon)
        SqlStr = "select RDate,TagId,"
        ' Each name is found by a TOP 1 subquery against the main database, so a code with no
        ' master row gives NULL. The product is reached through the sub-product's ProCode rather
        ' than stored on the row.
        SqlStr = SqlStr & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        SqlStr = SqlStr & "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        SqlStr = SqlStr & "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        SqlStr = SqlStr & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party,"
        ' Amount is the sum of pieces times RateID for the group. For example, lines of 2 pieces
        ' at 500 and 1 piece at 300 give 1300. The wastage and making columns take the group
        ' maximum, not a sum.
        SqlStr = SqlStr & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        ' Rows marked DE = 'Y' are left out before grouping.
        SqlStr = SqlStr & " from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "
        SqlStr = SqlStr & " group by RDate,TagId,Branch,SubCode,Maker "
        ' StrFilt goes in word for word after GROUP BY, so it must be SQL that is valid there,
        ' such as a HAVING clause, or blank to keep every group.
        SqlStr = SqlStr & StrFilt
        ' If the create fails, the message shows and the grid is left unchanged.
        If SKCREATE(SqlStr, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro")
            Exit Sub
        End If
        SqlStr = ""
        frst = False
        ' Sno marks the row kind: 10 is a tag line, 0 a product heading, 1 a sub-product heading,
        ' 99 a sub-product total, 999 a product total and 9999 the grand total. Each zero figure
        ' is turned into NULL so its cell shows blank. Style 103 formats the date as dd/mm/yyyy.
        SqlStr = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
        SqlStr = SqlStr & " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
        SqlStr = SqlStr & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        SqlStr = SqlStr & " union all"
        ' The product heading puts ProName in the TagId column. Its SName is NULL, so it sorts
        ' ahead of every sub-product of that product.
        SqlStr = SqlStr & " Select 0 Sno,Null Dates,ProName TagId,Null BranchName,Null SubProName,Null Party,"
        SqlStr = SqlStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        SqlStr = SqlStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        SqlStr = SqlStr & " ProName,Null SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " d"
        SqlStr = SqlStr & " group by ProName"
        SqlStr = SqlStr & " union all"
        ' Grouping by name and code gives one sub-product heading for each pair. Two codes with
        ' the same name give two headings.
        SqlStr = SqlStr & " Select 1 Sno,Null Dates,SubProName TagId,Null BranchName,Null SubProName,Null Party,"
        SqlStr = SqlStr & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        SqlStr = SqlStr & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        SqlStr = SqlStr & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        SqlStr = SqlStr & " group by SubProName,subCode,ProName"
        SqlStr = SqlStr & " union all"
        SqlStr = SqlStr & " Select 99 Sno,Null Dates,Null TagId,Null BranchName,SubProName,Null Party,"
        SqlStr = SqlStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        SqlStr = SqlStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        SqlStr = SqlStr & " Null RDate,Null Branch,Null subCode,Null Maker,"
        SqlStr = SqlStr & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        SqlStr = SqlStr & " group by SubProName,D.SubCode,D.ProName"
        SqlStr = SqlStr & " union all"
        ' The run of Z characters in SName makes the product total sort after all of that
        ' product's sub-product rows.
        SqlStr = SqlStr & " Select 999 Sno,Null Dates,Null TagId,Null BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
        SqlStr = SqlStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        SqlStr = SqlStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        SqlStr = SqlStr & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        SqlStr = SqlStr & " group by ProName"
        SqlStr = SqlStr & " union all"
        SqlStr = SqlStr & " Select 9999 Sno,Null Dates,Null TagId,Null BranchName,'GRAND TOTAL'  SubProName,Null Party,"
        SqlStr = SqlStr & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        SqlStr = SqlStr & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        ' The grand total sets both ProName and SName to the Z run, so it sorts after every
        ' product.
        SqlStr = SqlStr & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        SqlStr = SqlStr & " "
        ' For one sub-product, sorting on Sno puts the heading (1) first, then the tag lines (10),
        ' then the total (99). For example, RING with sub-product CHAIN gives a RING heading, a
        ' CHAIN heading, the CHAIN tag lines, the CHAIN total, the other sub-products of RING,
        ' then the RING ( TOTAL ) row.
        SqlStr = SqlStr & " Order by ProName,SName,Sno,RDate,BranchName,Party"
        DaV = New SqlClient.SqlDataAdapter(SqlStr, Conn)
        DsV = New DataSet
        DaV.Fill(DsV, "SKTags")
        With Msf
            .Visible = True
            .DataSource = Nothing
            .DataSource = DsV.Tables("SKTags")
            ' Columns are set by position, so adding or moving a column in the SELECT changes
            ' which columns are hidden or resized here. Columns 16 to 21 are the ones hidden.
            .Cols(0).Visible = False
            Dim TFont As New Font("Times New Roman", 10, FontStyle.Bold)
            .Font = TFont
            .Rows.DefaultSize = 30
            .Cols(1).Width = 75
            .Cols(2).Width = 200
            .Cols(3).Width = 100
            .Cols(4).Visible = False
            .Cols(5).Width = 200
            ' Free merging, enabled on column 1 only, lets neighbouring cells in that column that
            ' hold equal values join into one cell.
            .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free
            .Cols(1).AllowMerging = True
            .Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop
            .Cols(6).Width = 75
            .Cols(7).Width = 90
            .Cols(8).Width = 90
            .Cols(9).Width = 50
            .Cols(10).Width = 75
            .Cols(11).Width = 50
            .Cols(12).Width = 50
            .Cols(13).Width = 50
            .Cols(14).Width = 50
            .Cols(15).Width = 100
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            Dim I As Integer
            Dim J As Integer
            I = 0
            Dim Ysna As C1.Win.C1FlexGrid.CellStyle = Nothing
            Ysna = .Styles.Add("Yellow")
            Ysna.BackColor = Color.Yellow
            Dim Csna As C1.Win.C1FlexGrid.CellStyle = Nothing
            Csna = .Styles.Add("Cyan")
            Csna.BackColor = Color.Cyan
            Dim Wsna As C1.Win.C1FlexGrid.CellStyle = Nothing
            Wsna = .Styles.Add("White")
            Wsna.BackColor = Color.White
            Dim Bsna As C1.Win.C1FlexGrid.CellStyle = Nothing
            Bsna = .Styles.Add("Blue")
            Bsna.BackColor = Color.MediumPurple
            Dim Gsna As C1.Win.C1FlexGrid.CellStyle = Nothing
            Gsna = .Styles.Add("Green")
            Gsna.BackColor = Color.LightGreen
            Dim RSna As C1.Win.C1FlexGrid.CellStyle = Nothing
            RSna = .Styles.Add("Rose")
            RSna.BackColor = Color.LightPink
            Dim HSna As C1.Win.C1FlexGrid.CellStyle = Nothing
            HSna = .Styles.Add("Gray")
            HSna.BackColor = Color.LightGray

            Dim OSna As C1.Win.C1FlexGrid.CellStyle = Nothing
            OSna = .Styles.Add("Orange")
            OSna.BackColor = Color.Orange

            Dim RFSna As C1.Win.C1FlexGrid.CellStyle = Nothing
            RFSna = .Styles.Add("Red")
            RFSna.BackColor = Color.LightPink

            Dim SrVal As Integer
            SrVal = 0
            ' Rows are coloured by their Sno value: headings green and pink, sub-product totals
            ' gray, product totals yellow and the grand total cyan. Tag lines (Sno 10) match no
            ' branch and keep the default style.
            For I = 1 To .Rows.Count - 1
                If Val(.Item(I, "Sno") & "") = 0 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Gsna)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 1 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, RSna)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 99 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, HSna)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 999 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Ysna)
                    Next
                ElseIf Val(.Item(I, "Sno") & "") = 9999 Then
                    For J = 0 To .Cols.Count - 1
                        .SetCellStyle(I, J, Csna)
                    Next
                End If
            Next
            .Refresh()
        End With
    End Sub
End Class
