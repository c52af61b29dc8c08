' Builds a stock report for the selected date range in three SQL stages, each written into a table
' with SELECT INTO after SKCLEAR is called on that table's name. The first stage unions tagged,
' non-tagged, stone and diamond rows into SKTAGPLUS plus Node_ID. The second totals those rows per
' tag, adds names looked up in MAINDB, and writes SKTAGRep plus Node_ID. The third groups into
' SKTAGRepPrint, in detail or summary form depending on ChkSummary. The result stays False unless
' both checked creates succeed.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class FrmMainReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has no As clause, so the result is typed Object and holds a Boolean. A failed create shows a
    ''' message and exits while the result is still False.
    ''' </summary>
    Private Function Stock(ByVal PrintDates As String)
        Stock = False
        Dim ADAMANT, SqlQryTemp, STRAdamantPur() As String
        Dim I As Integer

        ADAMANT = ""

        If Trim(ADAMANT) <> "" Then ADAMANT = " and isnull(T.Flag,'') in(" + ADAMANT + ") "

        SqlQryTemp = ""
        I = 0 : ReDim STRAdamantPur(100) : I = 0
        If Trim(StrEstimate) <> "" Then I = 1


        ' ADAMANT is appended to every branch below, so rows flagged SPLT or STKI are excluded
        ' from all six selects of each pass.
        SqlQryTemp = "" : ADAMANT = ADAMANT + " and isnull(T.Flag,'') not in('SPLT','STKI') "
        ' With StrEstimate set, J runs 0 and 1, giving twelve selects joined by union all. Each
        ' pass has six: Taged, NonTaged, and TagStone and NonTagStone split by DiaStone T and D.
        For J As Integer = 0 To I
            STRAdamantPur(J) = ""
            If J = 1 Then STRAdamantPur(J) = StrEstimate
            ' SqlQryTemp is empty on the first pass, so the joining union all is added only
            ' between passes.
            If Trim(SqlQryTemp) <> "" Then SqlQryTemp = SqlQryTemp + " union all "
            SqlQryTemp = SqlQryTemp + " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,"
            SqlQryTemp = SqlQryTemp + "LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,"
            SqlQryTemp = SqlQryTemp + "0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,"
            SqlQryTemp = SqlQryTemp + "TagType,SizeCode,Branch,PictPath "
            ' INTO goes only on the J = 0 select, because SQL Server accepts INTO only in the
            ' first SELECT of a UNION. Rows from the second pass land in the same table.
            SqlQryTemp = SqlQryTemp + IIf(J = 0, " into " + RepTranDB + ".Dbo.SKTAGPLUS" + Trim(Node_ID) + " ", "") + " from "
            ' Between includes both end dates. The month is written as text by dd/MMM/yyyy. Rows
            ' whose De is Y are left out.
            SqlQryTemp = SqlQryTemp + STRAdamantPur(J) + "Taged T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT

            ' Union matches columns by position, so every branch must list the same 34 columns in
            ' the same order. Non-tagged rows must also have BckUp not Y and RecIss R.
            SqlQryTemp = SqlQryTemp & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & STRAdamantPur(J) & "NonTaged T where Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + " AND ISNULL(T.BckUp,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + "  and RecIss='R' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT

            ' TagStone rows with DiaStone T are summed per tag into the stone columns. Pieces,
            ' weights and RateId are 0 here, so later sums of metal pieces and weights are not
            ' inflated by stone rows.
            SqlQryTemp = SqlQryTemp & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & STRAdamantPur(J) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT
            SqlQryTemp = SqlQryTemp + " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Same as above for DiaStone D, filling the diamond columns instead.
            SqlQryTemp = SqlQryTemp & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & STRAdamantPur(J) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT
            SqlQryTemp = SqlQryTemp + " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Non-tagged stone rows take the same BckUp and RecIss filters as NonTaged.
            SqlQryTemp = SqlQryTemp & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & STRAdamantPur(J) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            SqlQryTemp = SqlQryTemp + " AND ISNULL(T.BckUp,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + "   and RecIss='R' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT
            SqlQryTemp = SqlQryTemp + " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            SqlQryTemp = SqlQryTemp & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & STRAdamantPur(J) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpFrDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpToDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            SqlQryTemp = SqlQryTemp + " AND ISNULL(T.BckUp,'')<>'Y' "
            SqlQryTemp = SqlQryTemp + "  and RecIss='R' "
            SqlQryTemp = SqlQryTemp + ADAMANT
            SqlQryTemp = SqlQryTemp + TCuscodeT

            SqlQryTemp = SqlQryTemp + " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"


        Next

        ' The target is cleared on RepTranCon while the create runs on TranCon. The INTO name is
        ' qualified with RepTranDB, so the table lands in that database.
        SKCLEAR("SKTAGPLUS" & Trim(Node_ID), RepTranCon)
        SKCREATE(SqlQryTemp, TranCon)

        Dim SQLQrys, SqlQrys1 As String
        SQLQrys = "" : SqlQrys1 = ""
        SKCLEAR("SKTAGRep" & Trim(Node_ID), RepTranCon)
        SqlQrys1 = "select RDate,TagId,"
        ' Each lookup uses top 1, so duplicate master rows cannot raise a subquery error. A
        ' missing match yields Null.
        SqlQrys1 = SqlQrys1 & "(Select top 1 Branch from " & MAINDB & ".Dbo.Branch where BranchCode=D.Branch) BranchName,"
        SqlQrys1 = SqlQrys1 & "(Select top 1 SubProName from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode) SubProName,"
        ' The product name is reached through SubProduct to Product. ProductGroup below adds one
        ' more hop, and Metal goes through Product's Metal code.
        SqlQrys1 = SqlQrys1 & "(Select top 1 ProName from " & MAINDB & ".Dbo.Product where ProCode=(Select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode)) ProName,"
        SqlQrys1 = SqlQrys1 & "(select top 1 ProductGroup from " & MAINDB & ".Dbo.ProductGroup where ProductGroupCode="
        SqlQrys1 = SqlQrys1 & "(select top 1 ProductGroupCode from " & MAINDB & ".Dbo.Product where ProCode="
        SqlQrys1 = SqlQrys1 & "(select top 1 ProCode from " & MAINDB & ".Dbo.SubProduct where SubCode=D.SubCode))) ProductGroup,"
        SqlQrys1 = SqlQrys1 & "(Select top 1 CusName from " & MAINDB & ".Dbo.Customer where CusCode=D.Maker) Party,"
        SqlQrys1 = SqlQrys1 & "(Select top 1 MetalName from " & MAINDB & ".Dbo.Metal where MetalCode=(select top 1 Metal from " & MAINDB & ".dbo.Product where Procode=(select top 1 Procode from " & MAINDB & ".Dbo.SubProduct where Subcode=D.SubCode))) Metal,"

        SqlQrys1 = SqlQrys1 & "sum(Pieces) Pieces,sum(GrsWeight) GrsWeight,sum(Netweight) Netweight,sum(DiamondPcs) DiamondPcs,"
        ' Amount sums Pieces times RateId row by row. For example, 2 pieces at 500 and 1 piece at
        ' 300 give 1300. Stone and diamond rows add 0. Max picks up the Taged and NonTaged values
        ' for WasPer and the making-charge columns, because stone rows hold Null there and Max
        ' skips nulls.
        SqlQrys1 = SqlQrys1 & "sum(DiaWtCt) DiaWtCt,max(WasPer) WasPer,max(WasGm) WasGm,max(McGm) McGm,max(McFix) McFix,Sum(isnull(Pieces,0)*isnull(RateID,0)) Amount,Branch,subcode,Maker "
        SqlQrys1 = SqlQrys1 & "into " & RepTranDB & ".Dbo.SKTAGRep" & Trim(Node_ID) & " " & " from " & RepTranDB & ".Dbo.SKTAGPLUS" & Trim(Node_ID) & " D where isnull(de,'')<>'Y' "
        ' SQLQrys stays empty, so nothing follows the group by.
        SqlQrys1 = SqlQrys1 & " group by RDate,TagId,Branch,SubCode,Maker " & SQLQrys
        If Not SKCREATE(SqlQrys1, TranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand") : Exit Function
        End If


        ' Unlike the two earlier tables, SKTAGRepPrint has no Node_ID suffix and no database
        ' prefix.
        SKCLEAR("SKTAGRepPrint", RepTranCon)
        If Not ChkSummary.Checked Then

            ' PrintDates is embedded as a literal with each quote doubled, so a'b becomes a''b.
            ' The detail form keeps product group as ProName and sets RepV to 0.
            SqlQrys1 = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,ProductGroup ProName,Party,SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight,"
            SqlQrys1 = SqlQrys1 & "SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt,SUM(Amount) Amount,Branch,0 SubCode,Maker,ProductGroup,0 RepV into SKTAGRepPrint from SKTAGRep" & Trim(Node_ID) & " D "
            SqlQrys1 = SqlQrys1 & " group by BranchName,Branch,Metal,ProductGroup,Maker,Party"
            SqlQrys1 = SqlQrys1 & " Order by Party,BranchName,ProductGroup "

        Else
            ' The summary form drops product group from the grouping and puts Party into ProName
            ' and ProductGroup. It sets RepV to 1, giving one row per party, branch and metal.
            SqlQrys1 = "select '" & Replace(Trim(PrintDates), "'", "''") & "' PrintDates,Metal,BranchName,Null SubProName,Party ProName,Party,SUM(Pieces) Pieces,SUM(GrsWeight) GrsWeight,SUM(NetWeight) NetWeight,"
            SqlQrys1 = SqlQrys1 & "SUM(DiamondPcs) DiamondPcs,SUM(DiaWtCt) DiaWtCt,SUM(Amount) Amount,Branch,0 SubCode,Maker,Party ProductGroup,1 RepV into SKTAGRepPrint from SKTAGRep" & Trim(Node_ID) & " D "
            SqlQrys1 = SqlQrys1 & " group by BranchName,Branch,Metal,Maker,Party"
            SqlQrys1 = SqlQrys1 & " Order by Party,BranchName,ProductGroup "

        End If

        ' Runs on RepTranCon, where the unqualified SKTAGRep name is resolved.
        If Not SKCREATE(SqlQrys1, RepTranCon) Then
            MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "R.Anand") : Exit Function
        End If

        ' Reached only after both checked creates succeed.
        Stock = True
    End Function
End Class
