' Builds a one-day report of received items for the date in DtpDate. Rows are gathered from the
' tagged, non-tagged and stone tables into a per-node work table. A grouped summary with a
' grand-total row is then read from that table into the Msf grid. When an estimate server and code
' are set, the same selections are repeated against that second database and joined in with UNION
' ALL. The flow runs from the parameter lookups, through one long SQL text and
' conSet.SKCLEAR/SKCREATE, to either ViewsSRRA4 or the grid binding here.
#Region "NameSpace"
Imports AxCRAXDRT
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.C1Excel
Imports System.IO.Directory
Imports System.IO.File
Imports System.Drawing.Imaging
Imports System.Drawing
#End Region

Partial Public Class frmTagedPCUpDate
    Inherits System.Windows.Forms.Form

#Region "General Events Reports"

    ''' <summary>
    ''' Runs the whole report: it builds the work table "SKTAGPLUS" plus the node id, then either
    ''' hands off to ViewsSRRA4 or fills Msf itself and sets DataFind.
    ''' </summary>
    Private Sub TagPlusRep()

        Dim MyCon As SqlClient.SqlConnection
        Dim DA As SqlClient.SqlDataAdapter
        Dim MydataSet As DataSet
        Dim i, j, k As Integer

        Dim strSaleDelivery As String = ""
        Dim strEstNo As String = ""

        ' strSaleDelivery stays empty unless both ESTIMATESERVER and ESTIMATECODE are non-blank,
        ' and an empty value means only the local database is read.
        strSaleDelivery = ""
        If Trim(conSet.skParamControl("ESTIMATESERVER", "ParamText")) <> "" Then
            strEstNo = conSet.skParamControl("ESTIMATECODE", "ParamText")
            If Trim(strEstNo) <> "" Then
                strSaleDelivery = conSet.skParamControl("ESTIMATESERVER", "ParamText") & "." & strEstNo
                ' Mid from Len-3 keeps the last four characters of TranDb. For example, server
                ' "EST", code "EC" and TranDb "TRN2425" give "EST.EC2425.Dbo.", a prefix put
                ' before each table name. A TranDb shorter than four characters gives Mid a start
                ' below 1 and raises an error.
                strSaleDelivery = strSaleDelivery & Mid(Trim(conSet.TranDb), Len(Trim(conSet.TranDb)) - 3) + ".Dbo."
            End If
        End If

        ' Fixes FrameView at the top-left corner with a set size and shows it before the queries
        ' run.
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0
            .Left = 0
            .Refresh()
        End With


        MyCon = New SqlClient.SqlConnection
        Dim StrQry As String = ""
        Dim TransDB() As String
        MyCon.ConnectionString = conSet.TranStr
        ' The connection is opened before the Try, so a failed Open never reaches the Finally that
        ' closes it.
        MyCon.Open()
        Try

        Dim VarMetal As String
        Dim ProFilter As String = ""
        j = 0
        ' Only TransDB(0) and, when an estimate database is set, TransDB(1) are ever filled.
        ReDim TransDB(100)

        j = 0

        ' j sets the number of loop passes: 0 gives one pass over the local tables, and 1 adds a
        ' second pass through the estimate prefix.
        If Trim(strSaleDelivery) <> "" Then
            j = 1
        End If

        StrQry = ""
        ' A fixed list of quoted metal codes used in an IN (...) clause. It is never blank, so
        ' every branch below gets the product-metal filter.
        VarMetal = "'G','D','C','M','O','P','T'"

        For i = 0 To j
            ' Pass 0 uses an empty prefix, so its table names resolve in the connection's own
            ' database. Pass 1 uses the full server.database.Dbo. prefix.
            TransDB(i) = ""
            If i = 1 Then
                TransDB(i) = strSaleDelivery
            End If

            ' Each pass after the first is joined to the text built so far with UNION ALL, so both
            ' databases feed the one work table.
            If Trim(StrQry) <> "" Then
                StrQry = StrQry & " union all "
            End If

            ' Every branch of the union must list these same columns in this order, because UNION
            ' ALL pairs columns by position. The zero placeholders reserve the stone and diamond
            ' columns that the stone branches fill.
            StrQry = StrQry & " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath "

            ' Only the first SELECT carries the INTO clause, since SQL Server takes the target
            ' table of a union from its first SELECT. Pass 1 therefore adds rows to the same
            ' table.
            StrQry = StrQry & IIf(i = 0, " into " & conSet.RepTranDB & ".Dbo." + "SKTAGPLUS" & Trim(conSet.Node_ID) & " ", "")

            ' Both ends of Between are the same date, so only that one day is read. Rows flagged
            ' De='Y' are left out.
            StrQry = StrQry & " from " + TransDB(i) + "TagedPC T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            If Trim(CboProName.Text) <> "" Then
                ' The product code is read from after the first backtick in the combo text. For
                ' example, "Ring`12" gives Mid from 6, then "12", then Procode=12. With no
                ' backtick, InStr is 0, so Val reads the whole text, and "Ring" gives 0, which
                ' adds no filter.
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    ProFilter = " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            StrQry = StrQry & ProFilter

            ' Non-tagged rows also skip BckUp='Y' and keep only RecIss='R'.
            StrQry = StrQry & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TransDB(i) + "NonTagedPC T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            StrQry = StrQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            StrQry = StrQry & "  and RecIss='R' "
            StrQry = StrQry & ProFilter

            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            ' Stone rows with DiaStone='T' are summed per tag into the stone columns. Metal
            ' weights and pieces are set to 0 so the later sums do not count them twice.
            StrQry = StrQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TransDB(i) + "TagStonePC T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            StrQry = StrQry & ProFilter

            ' The GROUP BY is needed because this branch mixes aggregates with the per-tag
            ' columns. It has to list every non-aggregated column of the select.
            StrQry = StrQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Same as the stone branch above, but DiaStone='D' rows go into the diamond columns
            ' instead.
            StrQry = StrQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TransDB(i) + "TagStonePC T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            StrQry = StrQry & ProFilter

            StrQry = StrQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Non-tagged stone rows use the same BckUp and RecIss limits as the non-tagged metal
            ' branch.
            StrQry = StrQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TransDB(i) + "NonTagStonePC T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            StrQry = StrQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            StrQry = StrQry & "   and RecIss='R' "
            StrQry = StrQry & ProFilter


            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            StrQry = StrQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            StrQry = StrQry & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " + TransDB(i) + "NonTagStonePC T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            StrQry = StrQry & " AND ISNULL(T.BckUp,'')<>'Y' "
            StrQry = StrQry & "  and RecIss='R' "

            If Trim(VarMetal) <> "" Then
                StrQry = StrQry & " and t.Procode in(select Procode from " & conSet.MainDB & ".Dbo.Product where Metal in(" & VarMetal & "))"
            End If

            StrQry = StrQry & ProFilter

            StrQry = StrQry & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

        Next

        ' Runs on the report connection for the per-node table name before SKCREATE runs the
        ' SELECT ... INTO on the transaction connection.
        Call conSet.SKCLEAR("SKTAGPLUS" & Trim(conSet.Node_ID), conSet.RepTranCon)

        Call conSet.SKCREATE(StrQry, conSet.TranCon)

        ' For the listed company codes the report goes to ViewsSRRA4 and ends here. Leaving inside
        ' the Try still runs the Finally, so the connection is closed, but DataFind is not set.
        If UCase(Trim(conSet.compcode)) = "SRRV0" Or UCase(Trim(conSet.compcode)) = "SRR11" Or UCase(Trim(conSet.compcode)) = "SRRAQ" Or UCase(Trim(conSet.compcode)) = "SRRAR" Or UCase(Trim(conSet.compcode)) = "SRRA0" Or UCase(Trim(conSet.compcode)) = "SRRD0" Or UCase(Trim(conSet.compcode)) = "SRRB4" Or UCase(Trim(conSet.compcode)) = "SRRB5" Or UCase(Trim(conSet.compcode)) = "SRRR0" Or UCase(Trim(conSet.compcode)) = "SRRA4" Or UCase(Trim(conSet.compcode)) = "SRRE8" Or UCase(Trim(conSet.compcode)) = "SRRH0" Or UCase(Trim(conSet.compcode)) = "SRRI0" Or UCase(Trim(conSet.compcode)) = "SRRC8" Or UCase(Trim(conSet.compcode)) = "AEJ12" Or UCase(Trim(conSet.compcode)) = "SRRB8" Or UCase(Trim(conSet.compcode)) = "SRRC7" Or UCase(Trim(conSet.compcode)) = "SRRD4" Or UCase(Trim(conSet.compcode)) = "SRRC9" Or UCase(Trim(conSet.compcode)) = "SRRB1" Or UCase(Trim(conSet.compcode)) = "SRRC4" Or UCase(Trim(conSet.compcode)) = "SRRB7" Or UCase(Trim(conSet.compcode)) = "SRRB2" Or UCase(Trim(conSet.compcode)) = "SRRD8" Or UCase(Trim(conSet.compcode)) = "SRRE5" Or UCase(Trim(conSet.compcode)) = "SRRE1" Or UCase(Trim(conSet.compcode)) = "IIIII" Or UCase(Trim(conSet.compcode)) = "RRRRR" Or UCase(Trim(conSet.compcode)) = "JJJJJ" Or UCase(Trim(conSet.compcode)) = "SRRD9" Or UCase(Trim(conSet.compcode)) = "SRRB6" Or UCase(Trim(conSet.compcode)) = "SRRP0" Or UCase(Trim(conSet.compcode)) = "SRRA7" Or UCase(Trim(conSet.compcode)) = "SRR83" Or UCase(Trim(conSet.compcode)) = "SRRL0" Or UCase(Trim(conSet.compcode)) = "SRRG0" Or UCase(Trim(conSet.compcode)) = "MMMMM" Or UCase(Trim(conSet.compcode)) = "IIIII" Or UCase(Trim(conSet.compcode)) = "RRRRR" Or UCase(Trim(conSet.compcode)) = "JJJJJ" Or UCase(Trim(conSet.compcode)) = "NNNNN" Or UCase(Trim(conSet.compcode)) = "SRRQ0" Or UCase(Trim(conSet.compcode)) = "SRRE0" Or UCase(Trim(conSet.compcode)) = "DDDDD" Or UCase(Trim(conSet.compcode)) = "KKKKK" Or UCase(Trim(conSet.compcode)) = "SRR86" Then
            ViewsSRRA4("")
            Exit Sub
        End If

        ' Detail rows get Sno 0 and are grouped per product, subproduct, date and tag. RateID
        ' becomes the sum of pieces times rate. Dates are shown as dd/mm/yyyy (style 103).
        StrQry = "Select 0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId" + _
        ",sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight," + _
        "sum(T.LessWeight) LessWeight,sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,T.OpenCloseSet," + _
        "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt," + _
        "cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt," + _
        "convert(varchar, Idate, 103) MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath" + _
        " from " & conSet.RepTranDB & ".Dbo." + "SKTAGPLUS" & Trim(conSet.Node_ID) + " T" + _
        " inner join " & conSet.MainDB & ".DBO.Product P on P.Procode=T.Procode" + _
        " left Outer Join " & conSet.MainDB & ".DBO.SubProduct S on S.Procode=T.Procode and " + _
        "S.Subcode=T.Subcode" + _
        " where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        StrQry = StrQry & " group by proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "

        ' Adds one grand-total row with Sno 1. Its text columns are blank and its key columns are
        ' 0, so its column types still match the detail rows by position.
        StrQry = StrQry & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId" + _
       ",sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight)," + _
       "sum(T.LessWeight),sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,'' OpenCloseSet," + _
       "cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate" + _
       ",0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath" + _
       " from " & conSet.RepTranDB & ".Dbo." + "SKTAGPLUS" & Trim(conSet.Node_ID) + " T" + _
       " inner join " & conSet.MainDB & ".DBO.Product P on P.Procode=T.Procode" + _
       " left Outer Join " & conSet.MainDB & ".DBO.SubProduct S on S.Procode=T.Procode and " + _
       "S.Subcode=T.Subcode" + _
       " where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "

        ' Sorting by Sno puts the total row after all the detail rows. The detail rows themselves
        ' come in no set order.
        StrQry = StrQry & " Order By Sno"

        DA = New SqlClient.SqlDataAdapter(StrQry, MyCon)
        MydataSet = New DataSet()
        ' The DataTable name includes the node id, and the grid binding below looks up the table
        ' by that same name.
        DA.Fill(MydataSet, "SKTagPRep" + conSet.Node_ID)

        With Msf
            .DataSource = Nothing
            .DataSource = MydataSet.Tables("SKTagPRep" + conSet.Node_ID)
            conSet.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            ' A width of 0 hides the first grid column. Columns 4 to 11 get set widths, and column
            ' 3 and any after 11 keep the grid's default width.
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
            ' For this second list of company codes, every column from index 6 onward is hidden.
            If UCase(Trim(conSet.compcode)) = "SRR03" Or UCase(Trim(conSet.compcode)) = "SRR25" Or UCase(Trim(conSet.compcode)) = "SRR04" Or UCase(Trim(conSet.compcode)) = "SRR12" Or UCase(Trim(conSet.compcode)) = "SRR57" Or UCase(Trim(conSet.compcode)) = "SRR67" Or UCase(Trim(conSet.compcode)) = "SRR05" Or UCase(Trim(conSet.compcode)) = "SRR09" Or UCase(Trim(conSet.compcode)) = "SRR13" Or UCase(Trim(conSet.compcode)) = "SRR14" Or UCase(Trim(conSet.compcode)) = "SRR15" Or UCase(Trim(conSet.compcode)) = "SRR16" Or UCase(Trim(conSet.compcode)) = "SRR17" Or UCase(Trim(conSet.compcode)) = "SRR18" Or UCase(Trim(conSet.compcode)) = "SRR19" Or UCase(Trim(conSet.compcode)) = "SRR20" Or UCase(Trim(conSet.compcode)) = "SRR21" Or UCase(Trim(conSet.compcode)) = "SRR22" Or UCase(Trim(conSet.compcode)) = "SRR23" Or UCase(Trim(conSet.compcode)) = "SRR72" Then
                For k = 6 To .Cols.Count - 1
                    .Cols(k).Visible = False
                Next
            End If

            ' Column 9 is shown again after the hiding loop, so it stays visible for every company
            ' code.
            .Cols(9).Visible = True

            .Refresh()
            .Focus()
        End With

        ' DataFind is set only after the grid is filled, and this grid path is the only place it
        ' is set.
        DataFind = True

        Finally
            ' Runs on every exit from the Try, including the early Exit Sub and any query error,
            ' so the connection opened above is always closed.
            MyCon.Close()
        End Try

    End Sub

#End Region


End Class
