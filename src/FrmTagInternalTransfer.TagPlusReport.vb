' Builds and shows a one-day report of received tags, held as one method of the form. TagPlusRep
' collects rows from the tagged, non-tagged and stone tables, and also from the same tables on a
' linked estimate database when one is configured. One SELECT INTO stores all of them in a work
' table named per node. For a listed set of company codes it then hands off to ViewsSRRA4.
' Otherwise it reads the work table back grouped per product and tag, adds a total row and binds
' the result to the Msf grid. The date comes from DtpDate, the product filter from CboProName, and
' the connection settings and node ID from conset.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Windows.Forms.ToolTip
Imports System.IO.Ports
Imports System.Management
Imports System.Net.NetworkInformation
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports AxCRAXDRT
Imports Microsoft.VisualBasic.Compatibility.VB6
#End Region

Partial Public Class FrmTagInternalTransfer
    Inherits System.Windows.Forms.Form
    Private Sub TagPlusRep()
        Dim EsCon As SqlConnection
        Dim MyAdp As SqlDataAdapter
        Dim MyDS As DataSet
        ' Holds the table prefix for the linked estimate database; it stays empty when no estimate
        ' server or code is set, and then only local tables are read.
        Dim Esstr As String = ""
        Dim SSQL As String
        Dim LoopCount As Integer
        Dim esmeltype As String
        Esstr = ""
        ' The estimate prefix is only built when both the ESTIMATESERVER and ESTIMATECODE
        ' parameters are non-blank; either one blank leaves Esstr empty.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            Esstr = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(Esstr) <> "" Then
                Esstr = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") + "." + Esstr
                ' Mid from Len-3 keeps the last four characters of TRANDB. For example, a TRANDB
                ' of "ABCD0007" with server "SRV" and code "EST" gives "SRV.EST0007.Dbo.", which
                ' is then put in front of each table name.
                Esstr = Esstr & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' Shows the report frame at full form size in the top-left corner before the queries run;
        ' Refresh paints it at once.
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0
            .Left = 0
            .Refresh()
        End With

        EsCon = New SqlConnection
        SSQL = ""
        EsCon.ConnectionString = conset.TranStr
        ' The connection is opened before the Try, so the Finally below closes it on every path
        ' out of the Try, including the early Exit Sub and any SQL error.
        EsCon.Open()
        Try
        Dim ProFilter As String = ""
        LoopCount = 0
        ' Index hh holds the table prefix used in pass hh: an empty string for the local tables
        ' and Esstr for the estimate tables.
        Dim ItemName(100) As String
        LoopCount = 0
        ' With a prefix present the loop runs twice (hh = 0 and 1); without one it runs once over
        ' the local tables only.
        If Trim(Esstr) <> "" Then LoopCount = 1
        SSQL = ""
        ' This is a quoted list of metal codes for SQL IN(). Because it is never blank, the
        ' Product.Metal subquery is appended to every branch.
        esmeltype = "'G','D','C','M','O','P','T'"
        ' Each pass appends six SELECT branches for one table set: Taged, NonTaged, TagStone T and
        ' D, and NonTagStone T and D. All passes go into the single SSQL statement.
        For hh As Integer = 0 To LoopCount
            ItemName(hh) = ""
            If hh = 1 Then ItemName(hh) = Esstr
            ' Joins the second pass onto the first with UNION ALL, so the estimate rows land in
            ' the same result and duplicates are kept.
            If Trim(SSQL) <> "" Then SSQL = SSQL & " union all "
            ' Every branch returns the same 34 columns in the same order, with zeros or Nulls
            ' where a source has no value, as UNION ALL requires. The INTO clause is added only on
            ' pass 0's first branch, and SQL Server then creates the work table from the whole
            ' union.
            SSQL = SSQL & " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces" & _
                          ",GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt" & _
                          ",0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt" & _
                          ",OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath " & _
                          IIf(hh = 0, " into " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " ", "") & " from " & ItemName(hh) & "Taged T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            ' Keeps only products whose Metal in the main Product table is in the esmeltype list;
            ' the same filter is repeated on each branch.
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            If Trim(CboProName.Text) <> "" Then
                ' Takes the product code after the backtick in the combo text. For example,
                ' "Ring`12" gives Val("12") = 12 and the filter " and t.Procode=12". Text with no
                ' backtick makes InStr return 0, so Val reads the whole text, and a non-numeric
                ' name gives 0, which means no filter.
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then ProFilter = " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
            End If
            SSQL = SSQL & ProFilter
            ' Non-tagged items are added as a second branch with the same layout. These rows are
            ' further limited to RecIss='R' and to rows not marked as BckUp='Y'.
            SSQL = SSQL & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces" & _
                          ",GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt" & _
                          ",0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt" & _
                          ",OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath" & _
                          " from " & ItemName(hh) & "NonTaged T where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            SSQL = SSQL & " AND ISNULL(T.BckUp,'')<>'Y' "
            SSQL = SSQL & "  and RecIss='R' "
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            SSQL = SSQL & ProFilter
            ' Stone rows (DiaStone='T') are summed per tag into the stone columns only. Their
            ' metal weights and pieces are zero, so the later SUMs are not inflated.
            SSQL = SSQL & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces" & _
                          ",0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt" & _
                          ",0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt" & _
                          ",OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath" & _
                          " from " & ItemName(hh) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            SSQL = SSQL & ProFilter
            ' The GROUP BY matches the non-aggregated columns of this branch; adding a column to
            ' the SELECT list needs the same column here.
            SSQL = SSQL & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Diamond rows (DiaStone='D') use the same grouping but fill the diamond columns,
            ' which keeps stone and diamond totals apart in the report.
            SSQL = SSQL & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces" & _
                          ",0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt" & _
                          ",sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt" & _
                          ",OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath" & _
                          " from " & ItemName(hh) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            SSQL = SSQL & ProFilter
            SSQL = SSQL & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' The non-tagged stone and diamond branches repeat the tagged ones, adding the
            ' RecIss='R' and BckUp filters used for NonTaged.
            SSQL = SSQL & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces" & _
                          ",0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt" & _
                          ",0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt" & _
                          ",OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath" & _
                          " from " & ItemName(hh) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            SSQL = SSQL & " AND ISNULL(T.BckUp,'')<>'Y' "
            SSQL = SSQL & "   and RecIss='R' "
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            SSQL = SSQL & ProFilter
            SSQL = SSQL & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            SSQL = SSQL & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces" & _
                          ",0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt" & _
                          ",sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt" & _
                          ",OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode" & _
                          ",TagType,SizeCode,Branch,PictPath" & _
                          " from " & ItemName(hh) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            SSQL = SSQL & " AND ISNULL(T.BckUp,'')<>'Y' "
            SSQL = SSQL & "  and RecIss='R' "
            If Trim(esmeltype) <> "" Then SSQL = SSQL & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal in(" & esmeltype & "))"
            SSQL = SSQL & ProFilter
            SSQL = SSQL & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next
        ' SELECT INTO needs its target table not to exist. SKCLEAR is given this node's table name
        ' on RepTranCon just before the create statement runs on TranCon.
        conset.SKCLEAR("SKTAGPLUS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCREATE(SSQL, conset.TranCon)
        ' For the company codes listed here, display is left to ViewsSRRA4 and the grid below is
        ' not built. DataFind is not set on this path.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Then
            ViewsSRRA4("")
            Exit Sub
        End If
        ' Detail rows have Sno 0 and are grouped per product, subproduct, date, tag and lot. The
        ' inner join to Product drops work rows whose Procode has no Product entry, while the left
        ' join to SubProduct leaves SubProName Null when it has no match. RateID becomes the sum
        ' of Pieces × RateID, so 2 pieces at 150 give 300.
        SSQL = "Select 0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId" & _
               ",sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight" & _
               ",sum(T.LessWeight) LessWeight,sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,T.OpenCloseSet" & _
               ",cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs" & _
               ",sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt" & _
               ",convert(varchar, Idate, 103) MinusDate" & _
               ",T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath " & _
               "from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P" & _
               " on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S" & _
               " on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
               " where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Grouping by tag folds each tag's metal, stone and diamond rows from the work table into
        ' one line.
        SSQL = SSQL & " group by proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "
        ' Adds one total row with Sno 1 and 'Total' in SubProName. It uses the same joins and date
        ' filter, so it sums exactly the detail rows above it.
        SSQL = SSQL & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight)" & _
               ",sum(T.NetWeight),sum(T.LessWeight),sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,'' OpenCloseSet" & _
               ",cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo" & _
               ",cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode" & _
               ",0 TagType,0 SizeCode,0 Branch,'' PictPath from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P" & _
               " on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S" & _
               " on S.Procode=T.Procode and S.Subcode=T.Subcode" & _
               " where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' Sorting by Sno puts all detail rows (0) first and the total row (1) last. The order
        ' within the detail rows is not set.
        SSQL = SSQL & " Order By Sno"
        MyAdp = New SqlDataAdapter(SSQL, EsCon)
        MyDS = New DataSet
        ' The DataSet table name carries the node ID, and the grid below looks the table up by
        ' that same name.
        MyAdp.Fill(MyDS, "SKTagPRep" & conset.Node_ID)
        With Msf
            ' Clearing DataSource first makes the grid drop the old column layout before it binds
            ' the new table.
            .DataSource = Nothing
            .DataSource = MyDS.Tables("SKTagPRep" & conset.Node_ID)
            conset.StrToolTip.SetToolTip(Msf, "F4 --> Excel Posting")
            ' Width 0 hides column 0 while keeping it in the bound data.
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
            If UCase(Trim(conset.compcode)) = "SRR03" Or UCase(Trim(conset.compcode)) = "SRR25" Or UCase(Trim(conset.compcode)) = "SRR04" Or UCase(Trim(conset.compcode)) = "SRR12" Or UCase(Trim(conset.compcode)) = "SRR57" Or UCase(Trim(conset.compcode)) = "SRR67" Or UCase(Trim(conset.compcode)) = "SRR05" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
                For ii As Integer = 6 To .Cols.Count - 1
                    .Cols(ii).Visible = False
                Next ii
            End If
            ' Re-shows column 9 after the hiding loop, so for the listed companies it is the only
            ' column from 6 onward left visible.
            .Cols(9).Visible = True
            .Refresh()
            .Focus()
        End With
        ' DataFind is set only after the grid is filled, so it stays unchanged when a query fails
        ' or the ViewsSRRA4 path exits early.
        DataFind = True
        Finally
            ' This runs on normal completion, on the Exit Sub and on exceptions. The exception
            ' itself is not caught here and still reaches the caller.
            EsCon.Close()
        End Try
    End Sub

End Class
