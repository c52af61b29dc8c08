' Builds a tag summary report in two SQL passes and shows it in the Msf grid. The first pass
' condenses the node's SKTAGPLUS rows into one row per date, tag, branch, subproduct and maker,
' stored in the node's own SKTAGRep table. The second pass reads that table back through a UNION
' of detail, heading and total rows, each marked by an Sno number. The ORDER BY uses those markers
' to lay out product and subproduct sections. After binding, the same markers pick each row's
' colour, so the SQL and the colouring loop must agree on the numbers.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

    Sub ViewsSRRA4(ByVal StrFilt As String)
        Dim FlagFullGrid As Boolean
        Dim Con As New SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        Dim mDbname As String = TRANDB & ".Dbo."
        Con.ConnectionString = TranStr
        Dim Mhead As String = ""
        ' The SELECT ... INTO below creates SKTAGRep plus the trimmed Node_ID and fails if that
        ' table already exists; SKCLEAR is given exactly that name first. The node suffix keeps
        ' each node's work tables apart.
        SKCLEAR("SKTAGRep" & Trim(Node_ID), RepTranCon)
        Mhead = "select RDate,TagId,"
        ' Each lookup takes top 1, so a code with several matching rows yields one name and a code
        ' with none yields NULL instead of dropping the tag.
        Mhead = Mhead & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        Mhead = Mhead & "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        Mhead = Mhead & "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        Mhead = Mhead & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party,"
        ' Within each group, quantities are summed while the wastage and making rates take their
        ' maximum. Amount counts NULL as 0: rows with Pieces 2 and 1 at RateID 500 and 300 give
        ' 2*500 + 1*300 = 1300.
        Mhead = Mhead & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker into " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        ' Rows whose de is 'Y' are left out; a NULL de counts as not 'Y' and is kept.
        Mhead = Mhead & " from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "
        Mhead = Mhead & " group by RDate,TagId,Branch,SubCode,Maker "
        ' StrFilt lands after GROUP BY, so it must be empty or something SQL accepts there, such
        ' as a HAVING clause.
        Mhead = Mhead & StrFilt
        If SKCREATE(Mhead, TranCon) = False Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "J.Smith")
            Exit Sub
        End If
        Mhead = ""
        FlagFullGrid = False
        ' Sno 10 marks detail rows. Every Case turns 0 or NULL into NULL, so zero quantities show
        ' as blank cells, not 0.
        Mhead = " Select 10 Sno,Convert(varchar,RDate,103) Dates,TagId,BranchName,SubProName,Party,cast((Case when isnull(Pieces,0)<>0 then Pieces end) as int) Pieces,(Case when isnull(GrsWeight,0)<>0 then GrsWeight end) GrsWeight,(Case when isnull(NetWeight,0)<>0 then NetWeight end) NetWeight,(Case when isnull(DiamondPcs,0)<>0 then DiamondPcs end) DiaPcs,"
        Mhead = Mhead & " (Case when isnull(DiaWtCt,0)<>0 then DiaWtCt end) DiaWtCt,(Case when isnull(WasPer,0)<>0 then WasPer end) WasPer,(Case when isnull(WasGm,0)<>0 then WasGm end) WasGm,(Case when isnull(McGm,0)<>0 then McGm end) McGm,(Case when isnull(McFix,0)<>0 then McFix end) McFix,(Case when isnull(Amount,0)<>0 then Amount end) Amount,RDate,Branch,subCode,Maker,"
        Mhead = Mhead & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"

        Mhead = Mhead & " union all"
        ' Sno 0 is one heading row per product, with the name carried in the TagId column and
        ' SName NULL.
        Mhead = Mhead & " Select 0 Sno,Null Dates,ProName TagId,Null BranchName,Null SubProName,Null Party,"
        Mhead = Mhead & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Mhead = Mhead & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Mhead = Mhead & " ProName,Null SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " d"
        Mhead = Mhead & " group by ProName"

        Mhead = Mhead & " union all"
        ' Sno 1 is a subproduct heading. subCode is in the GROUP BY, so two subcodes sharing one
        ' name give two headings, and likewise two Sno 99 subtotals.
        Mhead = Mhead & " Select 1 Sno,Null Dates,SubProName TagId,Null BranchName,Null SubProName,Null Party,"
        Mhead = Mhead & " Null Pieces,Null GrsWeight,Null NetWeight,Null DiaPcs,"
        Mhead = Mhead & " Null DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,Null Amount,Null RDate,Null Branch,Null subCode,Null Maker,"
        Mhead = Mhead & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        Mhead = Mhead & " group by SubProName,subCode,ProName"

        Mhead = Mhead & " union all"
        Mhead = Mhead & " Select 99 Sno,Null Dates,Null TagId,Null BranchName,SubProName,Null Party,"
        Mhead = Mhead & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Mhead = Mhead & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Mhead = Mhead & " Null RDate,Null Branch,Null subCode,Null Maker,"
        Mhead = Mhead & " ProName,SubProName SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " D"
        Mhead = Mhead & " group by SubProName,D.SubCode,D.ProName"

        Mhead = Mhead & " union all"
        ' Sno 999 is the product total. Its SName of Z letters sorts after every real subproduct
        ' name, so it closes the product's section.
        Mhead = Mhead & " Select 999 Sno,Null Dates,Null TagId,Null BranchName,isnull(ProName,'') + ' ( TOTAL )'  SubProName,Null Party,"
        Mhead = Mhead & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Mhead = Mhead & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        Mhead = Mhead & " Null RDate,Null Branch,Null subCode,Null Maker,ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        Mhead = Mhead & " group by ProName"

        Mhead = Mhead & " union all"
        Mhead = Mhead & " Select 9999 Sno,Null Dates,Null TagId,Null BranchName,'GRAND TOTAL'  SubProName,Null Party,"
        Mhead = Mhead & " cast((Case when isnull(sum(Pieces),0)<>0 then sum(Pieces) end) as int) Pieces,(Case when isnull(sum(GrsWeight),0)<>0 then sum(GrsWeight) end) GrsWeight,(Case when isnull(sum(NetWeight),0)<>0 then sum(NetWeight) end) NetWeight,(Case when isnull(sum(DiamondPcs),0)<>0 then sum(DiamondPcs) end) DiaPcs,"
        Mhead = Mhead & " (Case when isnull(sum(DiaWtCt),0)<>0 then sum(DiaWtCt) end) DiaWtCt,Null WasPer,Null WasGm,Null McGm,Null McFix,(Case when isnull(sum(Amount),0)<>0 then sum(Amount) end) Amount,"
        ' With no GROUP BY this returns exactly one row even when the table is empty, and its
        ' ProName of Z letters puts it last.
        Mhead = Mhead & " Null RDate,Null Branch,Null subCode,Null Maker,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' ProName,'ZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZZ' SName from " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " "
        Mhead = Mhead & " "

        ' Sort trace for product P with subproduct S: the Sno 0 heading has SName NULL, which SQL
        ' Server sorts first, so it leads P. Under S come Sno 1, then the Sno 10 details by date,
        ' branch and party, then Sno 99. The Sno 999 total with its Z name follows. A real name
        ' sorting after the Z string would break this.
        Mhead = Mhead & " Order by ProName,SName,Sno,RDate,BranchName,Party"
        da = New SqlDataAdapter(Mhead, Con)
        ds = New DataSet()
        da.Fill(ds, "SKTags")

        With Msf
            .Visible = True
            .DataSource = Nothing
            .DataSource = ds.Tables("SKTags")
            ' Column indexes follow the SELECT list from 0 (Sno) to 21 (SName), with no fixed
            ' column before them. That gives 1 Dates, 2 TagId, 3 BranchName, 4 SubProName hidden,
            ' 5 Party, 6 to 15 the measures and Amount, and 16 to 21 the hidden key and sort
            ' columns. Adding or moving a SELECT column shifts all of these.
            .Cols(0).Visible = False

            Dim font As System.Drawing.Font
            font = New System.Drawing.Font("Times New Roman", 10, System.Drawing.FontStyle.Bold)
            .Font = font

            .Rows.DefaultSize = 30

            .Cols(1).Width = 75
            .Cols(2).Width = 200
            .Cols(3).Width = 100
            .Cols(4).Visible = False
            .Cols(5).Width = 200

            ' Free merging, with only the Dates column allowed, lets consecutive rows with the
            ' same date text share one top-aligned cell.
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

            .Cols(16).Visible = False
            .Cols(17).Visible = False
            .Cols(18).Visible = False
            .Cols(19).Visible = False
            .Cols(20).Visible = False
            .Cols(21).Visible = False

            Dim CS As Integer = 0

            Dim StyPurchase As CellStyle = Nothing
            StyPurchase = .Styles.Add("Yellow")
            StyPurchase.BackColor = Color.Yellow

            Dim StySales As CellStyle = Nothing
            StySales = .Styles.Add("Cyan")
            StySales.BackColor = Color.Cyan

            Dim StyTradeIn As CellStyle = Nothing
            StyTradeIn = .Styles.Add("White")
            StyTradeIn.BackColor = Color.White

            Dim StyInB As CellStyle = Nothing
            StyInB = .Styles.Add("Blue")
            StyInB.BackColor = Color.MediumPurple

            Dim StyInG As CellStyle = Nothing
            StyInG = .Styles.Add("Green")
            StyInG.BackColor = Color.LightGreen

            Dim StyInR As CellStyle = Nothing
            StyInR = .Styles.Add("Rose")
            StyInR.BackColor = Color.LightPink

            Dim StyInGray As CellStyle = Nothing
            StyInGray = .Styles.Add("Gray")
            StyInGray.BackColor = Color.LightGray

            Dim StyInOrange As CellStyle = Nothing
            StyInOrange = .Styles.Add("Orange")
            StyInOrange.BackColor = Color.Orange

            Dim StyInRed As CellStyle = Nothing
            StyInRed = .Styles.Add("Red")
            StyInRed.BackColor = Color.LightPink

            Dim tt, zz As Integer
            tt = 0
            ' Row 0 holds the column headings, so styling starts at 1. The markers map to colours:
            ' 0 green, 1 pink, 99 gray, 999 yellow and 9999 cyan. Detail rows (10) keep the
            ' default style. A matched row is styled across every column, hidden ones included.
            For zz = 1 To .Rows.Count - 1
                If Val(.Item(zz, "Sno") & "") = 0 Then
                    For tt = 0 To .Cols.Count - 1
                        .SetCellStyle(zz, tt, StyInG)
                    Next tt
                ElseIf Val(.Item(zz, "Sno") & "") = 1 Then
                    For tt = 0 To .Cols.Count - 1
                        .SetCellStyle(zz, tt, StyInR)
                    Next tt
                ElseIf Val(.Item(zz, "Sno") & "") = 99 Then
                    For tt = 0 To .Cols.Count - 1
                        .SetCellStyle(zz, tt, StyInGray)
                    Next tt
                ElseIf Val(.Item(zz, "Sno") & "") = 999 Then
                    For tt = 0 To .Cols.Count - 1
                        .SetCellStyle(zz, tt, StyPurchase)

                    Next tt
                ElseIf Val(.Item(zz, "Sno") & "") = 9999 Then
                    For tt = 0 To .Cols.Count - 1
                        .SetCellStyle(zz, tt, StySales)
                    Next tt
                End If
            Next zz

            .Refresh()
        End With
    End Sub
End Class
