' Builds a banded report from this node's SKTAGPLUS table, which TagPlusRep creates, and shows it
' in the Msf grid. ViewsSRRA4 first collapses that table into SKTAGRep plus Node_ID, with one row
' per date, tag, branch, sub-product and maker and the matching names looked up. It then reads
' that table back as a union of detail, header, subtotal and total rows. Each row's Sno value
' marks its kind, and it drives both the sort order and the row colours applied afterwards.
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid
Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilt is appended right after the GROUP BY, so it can hold only text that is valid there,
    ''' such as a HAVING clause.
    ''' </summary>
    Public Sub ViewsSRRA4(ByVal StrFilt As String)
        Dim da As SqlClient.SqlDataAdapter, ds As DataSet
        Dim Con As New SqlConnection
        Dim MainBranch As String = conset.TRANDB & ".Dbo."

        Con.ConnectionString = TranStr

        Dim Str As String = ""

        ' SELECT INTO fails if its target exists, so the node's SKTAGRep table is cleared first.
        ' The Node_ID suffix keeps workstations from sharing one table.
        SKCLEAR("SKTAGRep" + Trim(Node_ID), RepTranCon)
        Str = "select RDate,TagId,"
        ' Each name comes from a TOP 1 subquery, so a missing master row gives NULL rather than
        ' dropping the row. ProName is found through the sub-product's ProCode, not the row's own
        ' ProCode.
        Str += "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        Str += "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        Str += "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        Str += "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party,"
        ' Amount sums pieces times RateID, so 3 pieces at 200 give 600. The charge columns use
        ' MAX, so a tag row's value survives grouping with its stone rows, whose charges are NULL.
        Str += "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        Str += " from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "
        Str += " group by RDate,TagId,Branch,SubCode,Maker "
        Str += StrFilt

        ' A failed create stops the method before the grid is touched.
        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand")
            Exit Sub
        End If
        Str = ""
        Dim HeaderSet As Boolean
        HeaderSet = False
        ' Detail rows get Sno 10. Each CASE turns a zero or NULL figure into NULL, so the grid
        ' shows a blank cell instead of 0. Pieces is cast to int.
        Str = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
        Str += " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        Str += " union all"
        ' Sno 0 gives one header row per product, with the product name in the TagId column. Its
        ' SName is NULL, and SQL Server sorts NULL first, so this row lands above all of that
        ' product's sub-products.
        Str += " Select 0 Sno,Null Dates,ProName TagId,Null BranchName,Null SubProName,Null Party,"
        Str += " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Str += " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,Null SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " d"
        Str += " group by ProName"
        Str += " union all"
        ' Sno 1 heads each sub-product. It shares SName with its detail rows, and its lower Sno
        ' puts it above them.
        Str += " Select 1 Sno,Null Dates,SubProName TagId,Null BranchName,Null SubProName,Null Party,"
        Str += " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Str += " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        Str += " group by SubProName,subCode,ProName"
        Str += " union all"
        ' Sno 99 closes each sub-product with its sums. The charge columns are left NULL here.
        Str += " Select 99 Sno,Null Dates,Null TagId,Null BranchName,SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        Str += " group by SubProName,D.SubCode,D.ProName"
        Str += " union all"
        ' Sno 999 is the product total. Its SName of repeated Z letters sorts after ordinary
        ' sub-product names, so the total falls below that product's sub-products.
        Str += " Select 999 Sno,Null Dates,Null TagId,Null BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        Str += " group by ProName"
        Str += " union all"
        ' Sno 9999 is the grand total over every row. Setting both ProName and SName to the Z
        ' string puts it at the end.
        Str += " Select 9999 Sno,Null Dates,Null TagId,Null BranchName,'GRAND TOTAL'  SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        Str += " "
        ' This ordering produces the bands. Rows sort by product, then sub-product, then Sno, so
        ' each sub-product runs header (1), details (10), subtotal (99). Details are then ordered
        ' by date, branch and party.
        Str += " Order by ProName,SName,Sno,RDate,BranchName,Party"
        ' Fill opens the closed connection itself and closes it again afterwards.
        da = New SqlClient.SqlDataAdapter(Str, Con)
        ds = New DataSet
        da.Fill(ds, "SKTags")

        With Msf
            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKTags")
            ' Sno only steers sorting and colouring, so its column is hidden.
            .Cols(0).Visible = False
            Dim f As New Font("Times New Roman", 10, FontStyle.Bold)
            .Font = f
            .Rows.DefaultSize = 30

            ' Widths and visibility are set by column position, so they follow the SELECT list
            ' order. Reordering that list moves them.
            .Cols(1).Width = 75
            .Cols(2).Width = 200
            .Cols(3).Width = 100
            .Cols(4).Visible = False
            .Cols(5).Width = 200
            ' With free merging on and column 1 marked mergeable, adjacent cells in that column
            ' with the same text merge into one.
            .AllowMerging = AllowMergingEnum.Free
            .Cols(1).AllowMerging = True
            .Cols(1).TextAlign = TextAlignEnum.CenterTop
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
            ' The trailing date, code and sort columns stay in the data but are hidden from view.
            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False
            Dim styYellow As C1.Win.C1FlexGrid.CellStyle
            Dim styCyan As C1.Win.C1FlexGrid.CellStyle
            Dim styWhite As C1.Win.C1FlexGrid.CellStyle
            Dim styGray As C1.Win.C1FlexGrid.CellStyle
            Dim stySky As C1.Win.C1FlexGrid.CellStyle
            Dim styGreen As C1.Win.C1FlexGrid.CellStyle
            Dim styRose As C1.Win.C1FlexGrid.CellStyle
            Dim styOrange As C1.Win.C1FlexGrid.CellStyle
            Dim styRed As C1.Win.C1FlexGrid.CellStyle
            Dim rgTemplateRow As Integer = 0, cntRow As Integer


            styYellow = Nothing
            styYellow = .Styles.Add("Yellow")
            styYellow.BackColor = Color.Yellow

            styCyan = Nothing
            styCyan = .Styles.Add("Cyan")
            styCyan.BackColor = Color.Cyan

            styWhite = Nothing
            styWhite = .Styles.Add("White")
            styWhite.BackColor = Color.White

            stySky = Nothing
            stySky = .Styles.Add("Blue")
            stySky.BackColor = Color.MediumPurple

            styGreen = Nothing
            styGreen = .Styles.Add("Green")
            styGreen.BackColor = Color.LightGreen

            styRose = Nothing
            styRose = .Styles.Add("Rose")
            styRose.BackColor = Color.LightPink

            styGray = Nothing
            styGray = .Styles.Add("Gray")
            styGray.BackColor = Color.LightGray

            styOrange = Nothing
            styOrange = .Styles.Add("Orange")
            styOrange.BackColor = Color.Orange

            styRed = Nothing
            styRed = .Styles.Add("Red")
            styRed.BackColor = Color.LightPink

            Dim LastRowForeColor As Integer = 0

            ' Row 0 is the header, so the loop starts at 1. Each row's Sno picks the colour for
            ' the whole row: 0 green, 1 pink, 99 gray, 999 yellow, 9999 cyan. Detail rows with Sno
            ' 10 match no branch and keep the default style.
            For rgTemplateRow = 1 To .Rows.Count - 1
                If Val(.Item(rgTemplateRow, "Sno") & "") = 0 Then
                    For cntRow = 0 To .Cols.Count - 1
                        .SetCellStyle(rgTemplateRow, cntRow, styGreen)
                    Next

                ElseIf Val(.Item(rgTemplateRow, "Sno") & "") = 1 Then
                    For cntRow = 0 To .Cols.Count - 1
                        .SetCellStyle(rgTemplateRow, cntRow, styRose)
                    Next
                ElseIf Val(.Item(rgTemplateRow, "Sno") & "") = 99 Then
                    For cntRow = 0 To .Cols.Count - 1
                        .SetCellStyle(rgTemplateRow, cntRow, styGray)
                    Next
                ElseIf Val(.Item(rgTemplateRow, "Sno") & "") = 999 Then
                    For cntRow = 0 To .Cols.Count - 1
                        .SetCellStyle(rgTemplateRow, cntRow, styYellow)
                    Next
                ElseIf Val(.Item(rgTemplateRow, "Sno") & "") = 9999 Then
                    For cntRow = 0 To .Cols.Count - 1
                        .SetCellStyle(rgTemplateRow, cntRow, styCyan)
                    Next
                End If
            Next
            .Refresh()
        End With
    End Sub


End Class
