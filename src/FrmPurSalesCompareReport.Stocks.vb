' Builds two per-workstation SQL work tables of stock held for one sub-product code, for the
' purchase/sales comparison report. Stocks first unions tagged, non-tagged and stone/diamond rows
' into SKTAGCHPLUSS plus the node ID. When an estimate server is configured, it also reads the
' same tables through a linked prefix. It then groups that table into SKTAGCHPLUSS1 plus the node
' ID, with product names and an average rate per tag. Both tables are written through ConSet, so
' the first table must exist before the second query reads it.
Imports System.Data.SqlClient
Partial Public Class FrmPurSalesCompareReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrSCode is the sub-product code, and it is applied as "t.SubCode=" to every branch of both
    ''' queries. The maker and branch combo filters from the form are appended to each branch as
    ''' well.
    ''' </summary>
    Private Sub Stocks(ByVal StrSCode As Integer)
        Dim MRetRes As Boolean
        Dim i As Integer
        Dim StrRateFld As String
        Dim StrAddQuery As String = ""
        Dim StrAddQuery1 As String = ""
        Dim TStrTagchPlus As String
        Dim ExeFieldStr As Boolean
        Dim MTDate As DateTime
        Dim MFrmDate As DateTime
        Dim StrBackUpTagNo As String
        Dim StrBackUpHallTag As String
        Dim TStr() As String
        Dim z As Integer

        ' Each combo text holds a display name followed by a backtick and a numeric code, and Val
        ' reads the part after the backtick. For "Party`12", Mid starts after the backtick, giving
        ' "12" and the filter " and isnull(T.Maker,0)=12". With no backtick, InStr returns 0 and
        ' Val reads the whole text, which normally yields 0, so no filter is added.
        If Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1))) > 0 Then
            StrAddQuery += " and isnull(T.Maker,0)=" & Val(Trim(Mid(CmbParty.Text, InStr(Trim(CmbParty.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            StrAddQuery += " and T.Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
            StrAddQuery1 = StrAddQuery + " and Branch=" & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        TStrTagchPlus = ""
        StrRateFld = ""
        StrBackUpTagNo = ""
        StrBackUpHallTag = ""
        ExeFieldStr = False
        MRetRes = False
        ' The start of the date window is fixed, so every record received from this date onward is
        ' counted.
        MFrmDate = "31/Dec/2000"
        ' The window ends the day before the selected to-date, so the tables hold stock as it
        ' stood before that day. It is also the cut-off for the issue date: tags issued later
        ' still count as in stock.
        MTDate = Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy")
        StrBackUpHallTag = ""
        Do While Trim(StrBackUpHallTag) <> ""
            If Trim(StrBackUpTagNo) <> "" Then StrBackUpTagNo = StrBackUpTagNo & ","
            If InStr(Trim(StrBackUpHallTag), ",") > 0 Then
                StrBackUpTagNo = StrBackUpTagNo & "'" & Mid(Trim(StrBackUpHallTag), 1, InStr(Trim(StrBackUpHallTag), ",") - 1) & "'"
                StrBackUpHallTag = Mid(Trim(StrBackUpHallTag), InStr(Trim(StrBackUpHallTag), ",") + 1)
            Else
                StrBackUpTagNo = StrBackUpTagNo & "'" & Trim(StrBackUpHallTag) & "'"
                StrBackUpHallTag = ""
            End If
        Loop
        StrRateFld = "RateID"
        LblHelp.Text = ""
        TStrTagchPlus = ""
        ' When both ESTIMATESERVER and ESTIMATECODE parameters are set, a four-part name prefix is
        ' built from the server, the code and the last four characters of TranDB, ending in
        ' ".Dbo.". For example, server "S", code "EST" and TranDB "TRANX123" give
        ' "S.ESTX123.Dbo.".
        If Trim(ConSet.SkParamControl("ESTIMATESERVER", "ParamText")) <> "" Then
            TStrTagchPlus = ConSet.SkParamControl("ESTIMATECODE", "ParamText")
            If Trim(TStrTagchPlus) <> "" Then
                TStrTagchPlus = ConSet.SkParamControl("ESTIMATESERVER", "ParamText") & "." & TStrTagchPlus
                TStrTagchPlus = TStrTagchPlus & Mid(Trim(ConSet.TranDB), Len(Trim(ConSet.TranDB)) - 3) & ".Dbo."
            End If
        End If
        Dim StrSQLQuery As String
        StrSQLQuery = ""
        i = 0
        ReDim TStr(100)
        i = 0
        ' i becomes 1 only when the prefix exists, so the loop runs one pass on local tables or
        ' two passes, the second reading the prefixed tables.
        If Trim(TStrTagchPlus) <> "" Then i = 1
        StrSQLQuery = ""
        For z = 0 To i
            TStr(z) = ""
            If z = 1 Then TStr(z) = TStrTagchPlus
            ' Passes are joined by union all, so the second pass adds its rows to the one
            ' statement rather than starting a new one.
            If Trim(StrSQLQuery) <> "" Then StrSQLQuery = StrSQLQuery & " union all "
            ' Only the first select of pass 0 carries INTO, because SQL Server accepts INTO only
            ' in the first query of a union. Tagged rows count when received in the window, not
            ' deleted, and not issued by the end date. RateId holds rate multiplied by pieces, so
            ' sums give a value rather than a rate.
            StrSQLQuery = StrSQLQuery & " Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(StrRateFld) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " _
                            & IIf(z = 0, " into " & ConSet.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(ConSet.Node_ID) & " ", "") & " from " & TStr(z) & "Taged T where Rdate Between '" & Format(MFrmDate, "dd/MMM/yyyy") & "' and '" & Format(MTDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(MTDate, "dd/MMM/yyyy") & "') "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            ' Non-tagged receipts (RecIss='R') are added as positive rows. On the second pass
            ' only, rows flagged BckUp='Y' are left out.
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(StrRateFld) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TStr(z) + "NonTaged T where Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y' " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            ' Non-tagged issues (RecIss='I') have pieces, weights and value negated, so summing
            ' per tag nets issues against receipts.
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(StrRateFld) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TStr(z) + "NonTaged T where Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            ' TagStone rows with DiaStone 'T' fill only the stone columns, and those with 'D' fill
            ' only the diamond columns at the next branch. Both are grouped per tag, so each tag
            ' gets at most one stone row and one diamond row per group key.
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TStr(z) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" + Format(MTDate, "dd/MMM/yyyy") + "') "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"

            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " + TStr(z) + "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" + Format(MTDate, "dd/MMM/yyyy") + "') "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0),BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Non-tagged stones follow the same receipt-positive, issue-negative pattern as
            ' non-tagged items, across four branches for stone and diamond. Remarks is selected as
            ' Null here, so it is absent from these group by lists.
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TStr(z) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " + TStr(z) + "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TStr(z) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y' " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            StrSQLQuery = StrSQLQuery & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TStr(z) + "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y'  " & IIf(z > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
            StrSQLQuery = StrSQLQuery & StrAddQuery
            StrSQLQuery = StrSQLQuery & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next z
        ' SKCLEAR is called with the work table name before SKCREATE runs the SELECT INTO; SELECT
        ' INTO fails when its target already exists, so this order matters. The statement names
        ' RepTranDB in full, which lets it run on TranCon.
        Call ConSet.SKCLEAR("SKTAGCHPLUSS" & Trim(ConSet.Node_ID), ConSet.RepTranCon)
        Call ConSet.SKCREATE(StrSQLQuery, ConSet.TranCon)
        ' MRetRes is set True just before use, so every IIf below takes its first branch: TagId is
        ' selected and grouped, and Remarks gets the average rate.
        MRetRes = True
        ' Rows from the first table are summed per maker, product, sub-product, size and tag, with
        ' weights rounded to three decimals. The inner join on Product drops rows whose Procode
        ' has no product, while SubProduct is a left join. Remarks holds total value divided by
        ' total pieces, for example 1500 over 3 giving "500.00". It is NULL when net pieces are
        ' zero, since the CASE has no ELSE.
        StrSQLQuery = "Select isnull(T.Maker,0) Maker,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(MRetRes = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,isnull(T.SizeCode,0) SizeCode,Null Branch,Null PictPath,0 TagNo," & IIf(MRetRes = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & ConSet.RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(ConSet.Node_ID) & " from " & ConSet.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(ConSet.Node_ID) & " T inner join " & ConSet.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & ConSet.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" + Format(MFrmDate, "dd/MMM/yyyy") + "' and '" + Format(MTDate, "dd/MMM/yyyy") + "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        StrSQLQuery = StrSQLQuery & " and t.SubCode=" & Val(StrSCode)
        ' The same maker and branch filters apply here because the work table keeps the Maker and
        ' Branch columns under the alias T.
        StrSQLQuery = StrSQLQuery & StrAddQuery
        StrSQLQuery = StrSQLQuery + " group by isnull(T.Maker,0),proname,subproname,t.procode,t.subcode,isnull(T.SizeCode,0) " & IIf(MRetRes = True, ",T.TagId", "")
        ' The second table is cleared and built with the same ordering rule as the first, and it
        ' reads the table just created.
        Call ConSet.SKCLEAR("SKTAGCHPLUSS1" & Trim(ConSet.Node_ID), ConSet.RepTranCon)
        Call ConSet.SKCREATE(StrSQLQuery, ConSet.TranCon)
    End Sub

    ''' <summary>
    ''' Double-clicking the grid hands off to FillStockDetails.
    ''' </summary>
    Private Sub Msf_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Msf.DoubleClick
        Call FillStockDetails()
    End Sub

End Class
