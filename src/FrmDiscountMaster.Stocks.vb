' Builds a stock snapshot for this workstation in two tables whose names end in Node_ID. Stocks
' first gathers tag, non-tag and stone rows into SKTAGCHPLUSS<Node_ID>. The receipt dates run from
' the last day of 2000 to the day before DtpToDate. It reads the local transaction tables and,
' when both estimate parameters are set, the same tables in the estimate database. It then sums
' those rows per product, sub product, tag type, size, branch and tag into SKTAGCHPLUSS1<Node_ID>,
' with product names taken from MAINDB. The two tables must be built in that order, because the
' second reads the first.
Partial Public Class FrmDiscountMaster
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilter is pasted unchanged after every WHERE clause, before any GROUP BY, in both built
    ''' queries. It must therefore be empty or a condition that starts with a connective such as "
    ''' and ", naming columns that exist in all the source tables and in SKTAGCHPLUSS.
    ''' </summary>
    Private Sub Stocks(ByVal StrFilter As String)
        Dim SRATE As String = ""
        Dim Ratefie As String = ""
        Dim ESTI As String = ""
        Dim strSQL As String = ""
        Dim Stock As Boolean = False
        Dim ITEMQ As Boolean = False
        ' The fixed start date lets every row received from this date up to Tdate count.
        Dim Fdate As Date = "31/Dec/2000"
        ' Formatting to dd/MMM/yyyy and assigning back to a Date drops the time, so a picked date
        ' of 15/Mar gives a Tdate of 14/Mar at midnight.
        Dim Tdate As Date = Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy")

        Ratefie = "RateID"
        ESTI = ""
        ' ESTI becomes a table prefix only when both the server and code parameters are non-empty.
        ' Otherwise it stays empty, and the loop below reads the local tables alone.
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            ESTI = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(ESTI) <> "" Then
                ESTI = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & ESTI
                ' The last four characters of TRANDB are added to the code, so TRANDB "SKTRNABCD"
                ' with code "EST" gives "server.ESTABCD.Dbo.".
                ESTI = ESTI & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Dim tran As New SqlClient.SqlConnection
        Dim MyTblSql() As String
        Dim cntTbl, I As Integer
        Dim MCditiontaged As String = ""
        Dim MCdition As String
        tran.ConnectionString = TranStr
        tran.Open()
        tran.Close()
        cntTbl = 0
        ReDim MyTblSql(100)
        cntTbl = 0
        If Trim(ESTI) <> "" Then
            cntTbl = 1
        End If
        MCditiontaged = ""
        ' Pass 0 reads the local tables with an empty prefix, and pass 1 reads the estimate tables
        ' through ESTI. The two passes are joined with union all. Only pass 0 carries the INTO
        ' clause, which makes the whole union one SELECT INTO statement.
        For I = 0 To cntTbl
            MyTblSql(I) = ""
            If I = 1 Then MyTblSql(I) = ESTI
            If Trim(MCditiontaged) <> "" Then MCditiontaged = MCditiontaged & " union all "
            ' Tag rows count as in stock when IDate is empty or falls after Tdate. RateId is the
            ' rate times the pieces, so 3 pieces at 500 give 1500.
            MCditiontaged = MCditiontaged & CStr(" Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(Ratefie) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(I = 0, " into SKTAGCHPLUSS" & Trim(Node_ID) & " ", "") & " from " & MyTblSql(I) & "Taged T where Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(Tdate, "dd/MMM/yyyy") & "') ")
            MCditiontaged = MCditiontaged & StrFilter
            ' Non-tag receipts (RecIss 'R') go in positive, and issues (the next branch) go in
            ' negated, so the later sums net them. For example, 10 pieces received and 3 issued
            ' leave 7. The BckUp check is applied only on the estimate pass.
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(Ratefie) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & MyTblSql(I) & "NonTaged T where Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            MCditiontaged = MCditiontaged & StrFilter
            ' Every quantity is multiplied by -1, including the rate-times-pieces amount, so that
            ' issues subtract from receipts.
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(Ratefie) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & MyTblSql(I) & "NonTaged T where Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            MCditiontaged = MCditiontaged & StrFilter
            ' Stone rows carry zero pieces and weights and fill only the stone or diamond columns,
            ' so they add to a tag's totals without counting its metal twice. DiaStone 'T' fills
            ' the stone columns and 'D' fills the diamond columns. Each branch is summed per tag,
            ' and its GROUP BY comes after StrFilter.
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & MyTblSql(I) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(Tdate, "dd/MMM/yyyy") & "') "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & MyTblSql(I) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(Tdate, "dd/MMM/yyyy") & "') "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Non-tag stones follow the same sign rule as non-tag metal: receipts are positive and
            ' issues are negated.
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & MyTblSql(I) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & MyTblSql(I) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & MyTblSql(I) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            MCditiontaged = MCditiontaged & " union all Select 0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & MyTblSql(I) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(I > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            MCditiontaged = MCditiontaged & StrFilter
            MCditiontaged = MCditiontaged & " group by BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' A SELECT INTO needs a target table that does not yet exist, so this table name is handed
        ' to SKCLEAR before the create runs.
        SKCLEAR("SKTAGCHPLUSS" & Trim(Node_ID), TranCon)
        SKCREATE(MCditiontaged, TranCon)
        ' Stock is True at this point, so both IIf calls below take their tag form. Rows are then
        ' grouped per TagId, and Remarks holds the average rate per piece.
        Stock = True
        ' Remarks is the summed RateID divided by the summed pieces, rounded to two places. For
        ' example, 1500 over 3 pieces gives "500.00", and zero pieces give null. The inner join to
        ' Product drops rows whose ProCode has no product, while the left join keeps rows whose
        ' sub product is missing. Stone weights are rounded to three decimals.
        MCdition = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(Stock = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(Stock = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into SKTAGCHPLUSS1" & Trim(Node_ID) & " from SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(Fdate, "dd/MMM/yyyy") & "' and '" & Format(Tdate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        MCdition = MCdition & StrFilter
        MCdition = MCdition & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(Stock = True, ",T.TagId", "")
        ' This table is built from SKTAGCHPLUSS<Node_ID>, so it is cleared and created only after
        ' that table exists.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), TranCon)
        SKCREATE(MCdition, TranCon)
    End Sub

    Private Sub TxtMaxPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMaxPcs.CheckedChanged

    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)
    End Sub

End Class
