' Builds a product-wise tag report in the Msf grid in two SQL steps. It first sums the node's
' SKTAGPLUS rows into the node's SKTAGRep table with SELECT ... INTO. It then reads that table
' back as one UNION ALL query, in which an Sno code marks each row's kind, and colours the grid
' rows by that code. The read only runs after the create succeeds. Table names carry
' Trim(Node_ID), so each node works on its own pair of tables.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilt is appended after the GROUP BY of the create query, so it must be text that is valid
    ''' at that point in the SQL.
    ''' </summary>
    Sub ViewsSRRA4(ByVal StrFilt As String)
        Dim TMp As Boolean
        Dim Con As New SqlClient.SqlConnection
        Dim Da As SqlClient.SqlDataAdapter
        Dim Dt As DataSet
        Dim BSr As String = TRANDB & ".Dbo."
        Con.ConnectionString = TranStr
        Dim Str As String = ""
        ' SKCLEAR runs on the node's report table before the SELECT ... INTO below, which can only
        ' create a table that does not yet exist.
        SKCLEAR("SKTAGRep" + Trim(Node_ID), RepTranCon)
        Str = "select RDate,TagId,"
        Str = Str + "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch with (nolock) where BranchCode=D.Branch) BranchName,"
        Str = Str + "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode) SubProName,"
        Str = Str + "(Select top 1 ProName from " & MAINDB & ".Dbo.Product with (nolock) where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct with (nolock) where SubCode=D.SubCode)) ProName,"
        Str = Str + "(Select top 1 CusName from " & MAINDB & ".Dbo.customer with (nolock) where CusCode=D.Maker) Party,"
        ' Pieces, weights and diamond figures are summed per group, while the wastage and
        ' making-charge columns take the largest value. Amount is pieces times RateID, with a null
        ' counted as 0, so 3 pieces at a RateID of 250 add 750.
        Str = Str + "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " "
        ' Rows whose de is 'Y' are left out. A null de counts as not 'Y'.
        Str = Str + " from " & RepTranDB & ".Dbo.SKTAGPLUS" + Trim(Node_ID) + " D with (nolock) where isnull(de,'')<>'Y' "
        Str += " group by RDate,TagId,Branch,SubCode,Maker "
        Str = Str + StrFilt

        ' If SKCREATE reports False, the method shows a message and stops, so the report query
        ' never runs against a missing or stale table.
        If SKCREATE(Str, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Mohan")
            Exit Sub
        End If

        Str = ""
        TMp = False
        ' Sno 10 marks a detail row. Each CASE turns a 0 or null into NULL, so empty figures show
        ' as blank cells instead of 0.
        Str = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
        Str += " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " D with (nolock)"
        Str += " union all"
        ' Sno 0 is one header row per product, with the product name placed in the TagId column.
        ' Its SName is NULL, so it sorts ahead of that product's sub-product rows.
        Str += " Select 0 Sno,Null Dates,ProName TagId,Null BranchName,Null SubProName,Null Party,"
        Str += " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Str += " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,Null SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " d with (nolock)"
        Str += " group by ProName"
        Str += " union all"
        ' Sno 1 is one header row per sub-product, carrying the same ProName and SName as the
        ' detail rows it heads.
        Str += " Select 1 Sno,Null Dates,SubProName TagId,Null BranchName,Null SubProName,Null Party,"
        Str += " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Str += " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " D with (nolock)"
        Str += " group by SubProName,subCode,ProName"
        Str += " union all"
        ' Sno 99 is the sub-product subtotal. With the same SName as its details, its Sno of 99
        ' places it after them, since header 1 sorts before details 10 and details before 99.
        Str += " Select 99 Sno,Null Dates,Null TagId,Null BranchName,SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,"
        Str += " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " D with (nolock)"
        Str += " group by SubProName,D.SubCode,D.ProName"
        Str += " union all"
        ' Sno 999 is the product total. Its SName of Z characters makes it sort after that
        ' product's sub-product rows whose names sort lower.
        Str += " Select 999 Sno,Null Dates,Null TagId,Null BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " with (nolock) "
        Str += " group by ProName"

        Str += " union all"
        ' Sno 9999 is the grand total over the whole table. Setting ProName to Z characters places
        ' it after every product whose name sorts lower.
        Str += " Select 9999 Sno,Null Dates,Null TagId,Null BranchName,'GRAND TOTAL'  SubProName,Null Party,"
        Str += " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Str += " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Str += " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" + Trim(Node_ID) + " with (nolock) "
        Str += " "
        ' The order groups rows by product and then sub-product. Sno then places headers, details
        ' and totals, and the details are sorted by date, branch name and party.
        Str += " Order by ProName,SName,Sno,RDate,BranchName,Party"

        ' Fill opens the closed connection for the read and closes it again, so Con is never
        ' opened here.
        Da = New SqlClient.SqlDataAdapter(Str, Con)
        Dt = New DataSet
        Da.Fill(Dt, "SKTags")
        With Msf
            .Visible = True
            .DataSource = Nothing
            ' Column indexes below follow the order of the report query's columns, so adding or
            ' moving a column in the query changes which column each setting affects.
            .DataSource = Dt.Tables("SKTags")
            .Cols(0).Visible = False
            Dim f As New Font("Times New Roman", 10, FontStyle.Bold)
            .Font = f
            .Rows.DefaultSize = 30
            .Cols(1).Width = 75
            .Cols(2).Width = 200
            .Cols(3).Width = 100
            .Cols(4).Visible = False
            .Cols(5).Width = 200
            ' Free merging together with AllowMerging on column 1 lets adjacent equal cells in
            ' that column join into one cell.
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

            Dim ColDesiredWidth As Integer
            Dim i As Integer = 0
            Dim Style4_5 As CellStyle = Nothing
            Style4_5 = .Styles.Add("Yellow")
            Style4_5.BackColor = Color.Yellow
            Dim Style4 As CellStyle = Nothing
            Style4 = .Styles.Add("Cyan")
            Style4.BackColor = Color.Cyan
            Dim Style3 As CellStyle = Nothing
            Style3 = .Styles.Add("White")
            Style3.BackColor = Color.White
            Dim Style1 As CellStyle = Nothing
            Style1 = .Styles.Add("Blue")
            Style1.BackColor = Color.MediumPurple
            Dim Style2 As CellStyle = Nothing
            Style2 = .Styles.Add("Green")
            Style2.BackColor = Color.LightGreen
            Dim Style5 As CellStyle = Nothing
            Style5 = .Styles.Add("Rose")
            Style5.BackColor = Color.LightPink

            Dim Style7 As CellStyle = Nothing
            Style7 = .Styles.Add("Gray")
            Style7.BackColor = Color.LightGray
            Dim Style6 As CellStyle = Nothing
            Style6 = .Styles.Add("Orange")
            Style6.BackColor = Color.Orange
            Dim Style8 As CellStyle = Nothing
            Style8 = .Styles.Add("Red")
            Style8.BackColor = Color.LightPink
            Dim rowheight As Integer = 0
            ' Row 0 is the header, so colouring starts at row 1.
            For i = 1 To .Rows.Count - 1
                ' Val of the Sno text picks the colour: green for product headers, pink for
                ' sub-product headers, gray for subtotals, yellow for product totals and cyan for
                ' the grand total. Detail rows with Sno 10 keep the default style.
                If Val(.Item(i, "Sno") & "") = 0 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, Style2)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 1 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, Style5)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 99 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, Style7)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 999 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, Style4_5)
                    Next
                ElseIf Val(.Item(i, "Sno") & "") = 9999 Then
                    For j As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(i, j, Style4)
                    Next

                End If
            Next i
            .Refresh()
        End With
    End Sub

End Class
