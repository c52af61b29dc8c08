' Builds and shows a one-day report of received tags for the selected date. The first query
' gathers tagged and non-tagged items plus their stone and diamond totals into a per-node work
' table. When an estimate server is configured, it repeats the same selects against that server's
' tables. A second query groups the work table per tag, appends a total row and binds the result
' to the Msf grid. For a listed set of company codes, ViewsSRRA4 shows the report instead and the
' grid step is skipped.
Imports System.Data.SqlClient
Imports System.Math
Imports C1.Win.C1FlexGrid


Partial Public Class frmTaged
    Inherits System.Windows.Forms.Form

    Private Sub TagPlusRep()
        Dim sck As String = ""
        sck = ""

        ' The remote prefix is built only when both the estimate server and the estimate code are
        ' non-blank. Otherwise sck stays empty, the loop below makes one pass, and only local
        ' tables are read.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            sck = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(sck) <> "" Then
                sck = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & sck
                ' Mid from Len-3 keeps the last four characters of TRANDB: an eight-character name
                ' yields characters 5 to 8. For example, server "SRV", code "EST" and a TRANDB
                ' ending in "1234" give the prefix "SRV.EST1234.Dbo.".
                sck = sck & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        ' The frame is moved to the form's origin, sized and repainted before the queries run, so
        ' it is on screen while they execute.
        FrameView.Visible = True
        FrameView.Width = 1007
        FrameView.Height = 661
        FrameView.Top = 0
        FrameView.Left = 0
        FrameView.Refresh()
        Dim TCon As New SqlConnection
        Dim TDa As SqlDataAdapter
        Dim TDs As DataSet
        Dim TamltagDate As String = ""
        TCon.ConnectionString = conset.TranStr
        ' The connection is opened before the Try block, so the Finally close only covers failures
        ' after a successful open.
        TCon.Open()
        Try
        Dim bk As Integer = 0
        bk = 0
        Dim strint() As String = New String(100) {}
        Dim Metal As String = ""
        bk = 0
        ' bk is the upper bound of the pass loop: 0 means local tables only, 1 adds a second pass
        ' over the remote prefix.
        If Trim(sck) <> "" Then
            bk = 1
        End If
        TamltagDate = ""
        Dim ProFilter As String = ""
        ' This quoted list is pasted into an SQL IN clause. Each select is limited to product
        ' codes whose Product.Metal is one of these values.
        Metal = "'G','D','C','M','O','P','T'"
        For i = 0 To bk
            strint(i) = ""
            If i = 1 Then strint(i) = sck
            ' Each pass is joined to the previous one with UNION ALL. The second pass's first
            ' select therefore continues the statement built by the first pass.
            If Trim(TamltagDate) <> "" Then
                TamltagDate = TamltagDate & " union all "
            End If
            ' Only the first select of pass 0 carries INTO. In SQL Server that INTO creates the
            ' work table from the whole UNION ALL result, remote rows included. Both ends of
            ' BETWEEN use the same picker date, so exactly one receipt day is selected, and rows
            ' flagged De='Y' are excluded.
            TamltagDate = TamltagDate & " Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(i = 0, " into " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " ", "") & " from " & strint(i) & "Taged T with (nolock) where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            If Trim(CboProName.Text) <> "" Then
                ' The product code is read as the number after the backtick in the combo text, so
                ' "RING `12" filters on Procode 12. Without a backtick, InStr returns 0 and Val
                ' reads the whole text. A zero result adds no filter. ProFilter is set once and
                ' reused on every select and every pass.
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    ProFilter = " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1)))
                End If
            End If
            TamltagDate = TamltagDate & ProFilter
            ' Non-tagged rows use the same column list and order as the tagged rows so the UNION
            ' lines up. Unlike the Taged select, they are also limited to non-backup receipt rows
            ' (RecIss='R').
            TamltagDate = TamltagDate & " union all Select T.Maker,T.WasPer,T.WasGm,T.MCGm,T.MCFix,RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & strint(i) & "NonTaged T with (nolock) where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            TamltagDate = TamltagDate & " AND ISNULL(T.BckUp,'')<>'Y' "
            TamltagDate = TamltagDate & "  and RecIss='R' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            TamltagDate = TamltagDate & ProFilter
            ' Stone rows with DiaStone='T' are summed per tag into the stone columns. Weight,
            ' piece and rate columns are zero and the making-charge columns are null, so these
            ' rows add only stone figures when the tag is grouped later.
            TamltagDate = TamltagDate & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & strint(i) & "TagStone T with (nolock) where isnull(DiaStone,'')='T' and Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            TamltagDate = TamltagDate & ProFilter
            TamltagDate = TamltagDate & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' The same TagStone rows with DiaStone='D' fill the diamond columns instead, and the
            ' stone columns get zeros.
            TamltagDate = TamltagDate & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & strint(i) & "TagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            TamltagDate = TamltagDate & ProFilter
            TamltagDate = TamltagDate & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' This NonTagStone select mirrors the TagStone stone select but adds the same backup
            ' and RecIss filters used for NonTaged.
            TamltagDate = TamltagDate & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & strint(i) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            TamltagDate = TamltagDate & " AND ISNULL(T.BckUp,'')<>'Y' "
            TamltagDate = TamltagDate & "   and RecIss='R' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            TamltagDate = TamltagDate & ProFilter
            TamltagDate = TamltagDate & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Diamond counterpart of the NonTagStone select. Together the six selects give each
            ' tag one metal row plus up to four stone/diamond summary rows.
            TamltagDate = TamltagDate & " union all Select T.Maker,Null WasPer,Null WasGm,Null MCGm,Null MCFix,RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & strint(i) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  "
            TamltagDate = TamltagDate & " AND ISNULL(T.BckUp,'')<>'Y' "
            TamltagDate = TamltagDate & "  and RecIss='R' "
            If Trim(Metal) <> "" Then
                TamltagDate = TamltagDate & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product with (nolock) where Metal in(" & Metal & "))"
            End If
            TamltagDate = TamltagDate & ProFilter
            TamltagDate = TamltagDate & " group by T.Maker,RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next

        ' The clear on the per-node work-table name runs before the statement whose first select
        ' creates that table with INTO.
        conset.SKCLEAR("SKTAGPLUS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCREATE(TamltagDate, conset.TranCon)

        ' For these company codes, the report is delegated to ViewsSRRA4 and the method returns.
        ' The Finally block still closes the connection on this Exit Sub.
        If UCase(Trim(conset.compcode)) = "SRRV0" Or UCase(Trim(conset.compcode)) = "SRR11" Or UCase(Trim(conset.compcode)) = "SRRAQ" Or UCase(Trim(conset.compcode)) = "SRRAR" Or UCase(Trim(conset.compcode)) = "SRRA0" Or UCase(Trim(conset.compcode)) = "SRRD0" Or UCase(Trim(conset.compcode)) = "SRRB4" Or UCase(Trim(conset.compcode)) = "SRRB5" Or UCase(Trim(conset.compcode)) = "SRRR0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "AEJ12" Or UCase(Trim(conset.compcode)) = "SRRB8" Or UCase(Trim(conset.compcode)) = "SRRC7" Or UCase(Trim(conset.compcode)) = "SRRD4" Or UCase(Trim(conset.compcode)) = "SRRC9" Or UCase(Trim(conset.compcode)) = "SRRB1" Or UCase(Trim(conset.compcode)) = "SRRC4" Or UCase(Trim(conset.compcode)) = "SRRB7" Or UCase(Trim(conset.compcode)) = "SRRB2" Or UCase(Trim(conset.compcode)) = "SRRD8" Or UCase(Trim(conset.compcode)) = "SRRE5" Or UCase(Trim(conset.compcode)) = "SRRE1" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "SRRD9" Or UCase(Trim(conset.compcode)) = "SRRB6" Or UCase(Trim(conset.compcode)) = "SRRP0" Or UCase(Trim(conset.compcode)) = "SRRA7" Or UCase(Trim(conset.compcode)) = "SRR83" Or UCase(Trim(conset.compcode)) = "SRRL0" Or UCase(Trim(conset.compcode)) = "SRRG0" Or UCase(Trim(conset.compcode)) = "MMMMM" Or UCase(Trim(conset.compcode)) = "IIIII" Or UCase(Trim(conset.compcode)) = "RRRRR" Or UCase(Trim(conset.compcode)) = "JJJJJ" Or UCase(Trim(conset.compcode)) = "NNNNN" Or UCase(Trim(conset.compcode)) = "SRRQ0" Or UCase(Trim(conset.compcode)) = "SRRE0" Or UCase(Trim(conset.compcode)) = "DDDDD" Or UCase(Trim(conset.compcode)) = "KKKKK" Or UCase(Trim(conset.compcode)) = "SRR86" Then
            ViewsSRRA4("")
            Exit Sub
        End If

        ' The work table is read back, and each tag's metal row and stone/diamond rows are grouped
        ' into one line. The inner join drops rows whose Procode has no Product. The left join
        ' keeps rows without a SubProduct, leaving SubProName null. RateID becomes the sum of
        ' Pieces*RateID: 2 pieces at 500 give 1000, and stone rows add 0. Stone and diamond
        ' weights are rounded to three decimals, and dates are shown as dd/mm/yyyy (style 103).
        TamltagDate = "Select 0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,T.OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,convert(varchar, Idate, 103) MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T with (nolock) inner join " & conset.MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        TamltagDate = TamltagDate & " group by proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "
        ' The total row repeats the sums over all rows with Sno 1 and blank or zero key columns,
        ' so it stays separate from the Sno 0 detail rows.
        TamltagDate = TamltagDate & " union all Select 1 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(isnull(T.Pieces,0)*isnull(T.RateID,0)) RateID,'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,0 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath from " & conset.RepTranDB & ".Dbo.SKTAGPLUS" & Trim(conset.Node_ID) & " T with (nolock) inner join " & conset.MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and '" & Format(DtpDate.Value, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' "
        ' ORDER BY applies to the whole union, placing the total row after every detail row. The
        ' detail rows have no further ordering.
        TamltagDate = TamltagDate & " Order By Sno"
        TDa = New SqlDataAdapter(TamltagDate, TCon)
        TDs = New DataSet
        ' The result table is named per node, matching the node suffix used for the work table.
        TDa.Fill(TDs, "SKTagPRep" & conset.Node_ID)
        ' The grid is detached from the previous result before the new table is bound.
        Msf.DataSource = Nothing
        Msf.DataSource = TDs.Tables("SKTagPRep" & conset.Node_ID)
        conset.StrToolTip.SetToolTip(Me.Msf, "F4 --> Excel Posting")
        ' Widths are set by column index, so they depend on the select's column order. Reordering
        ' the query shifts which column each width applies to.
        Msf.Cols(0).Width = 0
        Msf.Cols(1).Width = 150
        Msf.Cols(2).Width = 300
        Msf.Cols(4).Width = 50
        Msf.Cols(5).Width = 75
        Msf.Cols(6).Width = 75
        Msf.Cols(7).Width = 50
        Msf.Cols(8).Width = 75
        Msf.Cols(9).Width = 125
        Msf.Cols(10).Width = 50
        Msf.Cols(11).Width = 50
        ' For these company codes, every column from index 6 onward is hidden.
        If UCase(Trim(conset.compcode)) = "SRR03" Or UCase(Trim(conset.compcode)) = "SRR25" Or UCase(Trim(conset.compcode)) = "SRR04" Or UCase(Trim(conset.compcode)) = "SRR12" Or UCase(Trim(conset.compcode)) = "SRR57" Or UCase(Trim(conset.compcode)) = "SRR67" Or UCase(Trim(conset.compcode)) = "SRR05" Or UCase(Trim(conset.compcode)) = "SRR09" Or UCase(Trim(conset.compcode)) = "SRR13" Or UCase(Trim(conset.compcode)) = "SRR14" Or UCase(Trim(conset.compcode)) = "SRR15" Or UCase(Trim(conset.compcode)) = "SRR16" Or UCase(Trim(conset.compcode)) = "SRR17" Or UCase(Trim(conset.compcode)) = "SRR18" Or UCase(Trim(conset.compcode)) = "SRR19" Or UCase(Trim(conset.compcode)) = "SRR20" Or UCase(Trim(conset.compcode)) = "SRR21" Or UCase(Trim(conset.compcode)) = "SRR22" Or UCase(Trim(conset.compcode)) = "SRR23" Or UCase(Trim(conset.compcode)) = "SRR72" Then
            Dim gi As Integer = 0
            For gi = 6 To Msf.Cols.Count - 1 Step 1
                Msf.Cols(gi).Visible = False
            Next
        End If
        ' Column 9 is made visible again after the hiding loop, so for the codes above it is the
        ' only column past index 5 that stays visible.
        Msf.Cols(9).Visible = True
        Msf.Refresh()
        Msf.Focus()
        ' DataFind is set only after the grid is bound and formatted. If any earlier step throws,
        ' it keeps its previous value.
        DataFind = True
        Finally
            ' Runs on every exit from the Try block, including the early Exit Sub and exceptions
            ' from the queries.
            TCon.Close()
        End Try
    End Sub
End Class
