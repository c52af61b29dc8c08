' Builds a one-day tag report from the current database and, when configured, from a second
' server-qualified database. TagPlusRep first works out that optional table prefix, then assembles
' one UNION ALL statement whose first SELECT creates a per-node work table in the report database.
' The statement is run through SKCLEAR and SKCREATE, and the work table is read back. For some
' company codes the method hands off to ViewsSRRA4 and stops. Otherwise it sums the work table per
' tag, adds a grand-total row and binds the result to the Msf grid.
Imports System.Data.SqlClient

Partial Public Class frmTagSplit
    Inherits System.Windows.Forms.Form

    Private Sub TagPlusRep()
        ' MasterPath stays empty unless both ESTIMATESERVER and ESTIMATECODE are non-blank; an
        ' empty value keeps the loop below to the local tables only.
        Dim MasterPath As String = ""
        MasterPath = ""
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            MasterPath = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(MasterPath) <> "" Then
                MasterPath = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & MasterPath
                ' Appends the last four characters of TRANDB, so server "SRV", code "EST" and
                ' TRANDB "ABCD1234" give "SRV.EST1234.Dbo.", ready to prefix table names. TRANDB
                ' must have at least four characters, because Mid raises an error for a start
                ' below 1.
                MasterPath = MasterPath & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' The frame is sized, placed at the origin and refreshed here, before the slow query work
        ' begins.
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0
            .Left = 0
            .Refresh()
        End With
        ' The connection is opened before the Try, so the Finally only ever closes an opened
        ' connection; if Open fails, the error leaves the method directly.
        Dim CN As New SqlClient.SqlConnection
        Dim PlusQry As String = ""
        CN.ConnectionString = (conset.TranStr)
        CN.Open()
        Try
        Dim ProFilter As String = ""
        Dim Qry, Metal As String
        Dim xCnt As Integer = 0
        Dim Chitser(100) As String
        Dim Cnti As Integer
        Dim Da As SqlClient.SqlDataAdapter
        Dim Ds As DataSet
        xCnt = 0
        ' xCnt is the last loop index: 0 runs one pass over the local tables, and 1 adds a second
        ' pass over the MasterPath tables.
        If Trim(MasterPath) <> "" Then xCnt = 1
        PlusQry = ""
        ' These quoted letters go verbatim into each IN (...) filter on Product.Metal below, so
        ' they must stay single-quoted and comma-separated.
        Metal = "'G','D','C','M','O','P','T'"
        ' Each pass adds six SELECTs for one table prefix. These cover the Taged and NonTaged
        ' rows, plus stone ('T') and diamond ('D') sums from TagStone and NonTagStone.
        For Cnti = 0 To xCnt
            Chitser(Cnti) = ""
            If Cnti = 1 Then Chitser(Cnti) = MasterPath
            ' Only the second pass finds PlusQry non-empty, so " union all " joins the two passes
            ' and never leads the statement.
            If Trim(PlusQry) <> "" Then PlusQry = PlusQry & " union all "
            ' The INTO clause is added only on pass 0, so it sits in the first SELECT of the
            ' union, and the whole union result lands in SKTAGPLUS plus Node_ID in RepTranDB.
            ' Weight columns come from here, and stone and diamond columns are zero placeholders.
            ' Both date bounds are DtpDate, so one day is selected.
            PlusQry = PlusQry & " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(Cnti = 0, " into " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " ", "") & " from " & Chitser(Cnti) & "Taged T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            If Trim(CboProName.Text) <> "" Then
                ' The product code is read after the backtick, so "RING `12" filters on 12. With
                ' no backtick, InStr gives 0 and the whole text goes to Val. A zero or non-numeric
                ' result adds no filter. Every branch below takes the same filter.
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then ProFilter = " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
            ' ProFilter is computed on each pass with the same text and never reset, so both
            ' passes apply the same product filter.
            PlusQry = PlusQry & ProFilter
            PlusQry = PlusQry & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Chitser(Cnti) & "NonTaged T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' The BckUp and RecIss conditions apply only to the NonTaged and NonTagStone selects;
            ' Taged and TagStone rows are not limited by them.
            PlusQry = PlusQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            PlusQry = PlusQry & "  and RecIss='R' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            PlusQry = PlusQry & ProFilter
            ' Stone rows ('T') are summed per tag into the Stn* columns, with zeros in the weight
            ' and rate columns. This lets the final query add them to the tag's own row without
            ' changing its weights.
            PlusQry = PlusQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Chitser(Cnti) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            PlusQry = PlusQry & ProFilter
            ' The GROUP BY must follow the WHERE and ProFilter, and it must list every
            ' non-aggregated column of this select.
            PlusQry = PlusQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' The same shape as the stone select, but 'D' rows feed the Dia* columns and the stone
            ' columns are zero.
            PlusQry = PlusQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Chitser(Cnti) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            PlusQry = PlusQry & ProFilter
            PlusQry = PlusQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            PlusQry = PlusQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Chitser(Cnti) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            PlusQry = PlusQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            PlusQry = PlusQry & "   and RecIss='R' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            PlusQry = PlusQry & ProFilter
            PlusQry = PlusQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            PlusQry = PlusQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & Chitser(Cnti) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            PlusQry = PlusQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            PlusQry = PlusQry & "  and RecIss='R' "
            If Trim(Metal) <> "" Then PlusQry = PlusQry & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & Metal & "))"
            PlusQry = PlusQry & ProFilter
            PlusQry = PlusQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' The per-node table is passed to SKCLEAR before SKCREATE runs the statement; SQL Server's
        ' SELECT INTO fails if its target table already exists.
        conset.SKCLEAR("SKTAGPLUS" & Trim(conset.Node_ID), (conset.RepTranCon))
        conset.SKCREATE(PlusQry, conset.TranCon)
        ' For the listed company codes the report is produced by ViewsSRRA4 instead. Exit Sub
        ' still runs the Finally, but DataFind is not set on that path.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" _
            Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" _
            Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Then
            Call ViewsSRRA4("")
            Exit Sub
        End If
        ' The query reads the work table back and groups it per tag, so a tag's Taged row merges
        ' with its stone and diamond rows when the other group columns match. RateID becomes
        ' sum(Pieces*RateID): a tag row with 2 pieces at 150 gives 300, and stone rows add 0. The
        ' inner join to Product drops rows whose Procode has no product.
        Qry = "Select 0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,T.OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,convert(varchar, Idate, 103) MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        Qry = Qry & " group by proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "

        ' The total row has Sno 1 and sums all filtered rows; its unnamed columns take their names
        ' from the first SELECT.
        Qry = Qry & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' The ORDER BY applies to the whole union and puts the total row last; the order of the
        ' Sno 0 rows among themselves is not fixed.
        Qry = Qry & " Order By Sno"
        ' The adapter uses the connection that is already open, and the Finally closes it.
        Da = New SqlClient.SqlDataAdapter(Qry, CN)
        Ds = New DataSet
        Da.Fill(Ds, "SKTagPRep" & conset.Node_ID)
        With Msf
            ' Clearing DataSource first drops the previous binding, so the grid rebuilds its
            ' columns from the new table.
            .DataSource = Nothing
            .DataSource = Ds.Tables("SKTagPRep" & conset.Node_ID)
            Call conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            ' A width of 0 hides the first column; column 3 keeps its default width.
            .Cols(0).Width = 0
            .Cols(1).Width = 150
            .Cols(2).Width = 300
            .Cols(4).Width = 50
            .Cols(5).Width = 75
            .Cols(6).Width = 75
            .Cols(7).Width = 50
            .Cols(8).Width = 75
            .Cols(9).Width = 125
            .Cols(10).Width = 50
            .Cols(11).Width = 50
            ' For these company codes every column from 6 onward is hidden.
            If UCase(Trim(conset.compcode)) = "SRR03" Or UCase(Trim(conset.compcode)) = "SRR25" Or UCase(Trim(conset.compcode)) = "SRR04" Or UCase(Trim(conset.compcode)) = "SRR12" Or UCase(Trim(conset.compcode)) = "SRR57" Or UCase(Trim(conset.compcode)) = "SRR67" Or UCase(Trim(conset.compcode)) = "SRR05" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" _
            Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
                Dim j As Integer
                j = 0
                For j = 6 To .Cols.Count - 1
                    .Cols(j).Visible = False
                Next
            End If
            ' Column 9 is made visible after the hiding loop, so it stays shown even for the codes
            ' that hid columns 6 onward.
            .Cols(9).Visible = True
            .Refresh()
            .Focus()
        End With
        ' DataFind is set only when the grid was filled here; the ViewsSRRA4 path and any
        ' exception leave it unchanged.
        DataFind = True
        Finally
            ' The connection is closed on every exit after Open, including the early Exit Sub and
            ' any query error.
            CN.Close()
        End Try
    End Sub

End Class
