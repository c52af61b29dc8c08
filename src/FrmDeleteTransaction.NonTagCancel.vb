Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class FrmDeleteTransaction
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Moves untagged stock and stone rows dated up to the bill date from the estimate database
	''' into the main one, then writes netted balances back into the estimate database as opening
	''' rows. Both connections commit only after every step has run.
	''' </summary>
	Private Sub CmdNonTag_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdNonTag.Click
		Dim StrDataBase As String
		Dim Fields As String
		Dim SNo As Integer
		Dim AdoTransDel As ADODB.Connection
		Dim AdoDel As ADODB.Connection
		Dim ST As String
        ' Prefix for tables in the main transaction database on the AdoTransDel connection.
        Dim DCon1 As String = TRANDB + ".Dbo."
        Dim StrBranch As String = ""
        AdoTransDel = New ADODB.Connection
        If AdoTransDel.State Then AdoTransDel.Close()
        AdoTransDel = SKADODBConnection(TRANDB, server)
        ' Timeout is in seconds. The whole-table updates below can run long.
        AdoTransDel.CommandTimeout = 320
        AdoTransDel.BeginTrans()
        StrBranch = ""
        ' SNo is written as the Branch of every consolidated row. StrBranch limits the head-office
        ' deletes to rows flagged in that branch column. It is blank for other companies, so their
        ' head-office deletes have no branch filter.
        If UCase(Trim(compcode)) = "SRR83" Then
            StrBranch = " and isnull(Br1,'')='Y' "
            SNo = 1
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            StrBranch = " and isnull(Br4,'')='Y' "
            SNo = 4
        ElseIf UCase(Trim(compcode)) = "SRRE0" Then
            StrBranch = " and isnull(Br1,'')='Y' "
            SNo = 1
        Else
            SNo = 1
        End If
        If UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" _
        Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" _
        Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" Or UCase(Trim(compcode)) = "SRRE0" _
        Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Then
            ' The branch number is read from the text after the first backtick in the combo, so
            ' "Main`2" gives 2. With no backtick, InStr returns 0 and the whole text is read, so a
            ' plain name gives 0.
            If Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> 2 Then
                MsgBox("Invalid Branch Selection")
                CancelNonTagPosting(AdoTransDel, AdoDel)
                Exit Sub
            End If
            StrEstimate = ""
            StrEstServer = ""
            StrEstTranDB = ""
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                ' The estimate database name is the ESTIMATECODE parameter plus the last four
                ' characters of TRANDB. For example, "EST" with "TRAN0001" gives "EST0001".
                StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            Else
                StrEstimate = TRANDB & ".Dbo."
                StrEstTranDB = TRANDB
            End If
            StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
            If Trim(StrEstServer) <> "" Then
                ' With a separate estimate server, table references become [server].db.Dbo. names.
                ' StrEstServer still names that server for the direct AdoDel connection.
                StrEstimate = "[" & StrEstServer & "]" & "." & StrEstimate
            Else
                StrEstServer = server
            End If
        ElseIf UCase(Trim(compcode)) = "SRRL0" Then
            If Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <> 5 Then
                MsgBox("Invalid Branch Selection")
                CancelNonTagPosting(AdoTransDel, AdoDel)
                Exit Sub
            End If
            StrEstimate = ""
            StrEstServer = ""
            StrEstTranDB = ""
            StrEstimate = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrEstimate) <> "" Then
                StrEstTranDB = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3)
                StrEstimate = StrEstimate & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            Else
                StrEstimate = TRANDB & ".Dbo."
                StrEstTranDB = TRANDB
            End If
            StrEstServer = Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText"))
            If Trim(StrEstServer) <> "" Then
                StrEstimate = "[" & StrEstServer & "]" & "." & StrEstimate
            Else
                StrEstServer = server
            End If
        Else
            ' Here the estimate tables are read from TRANDB itself. Only StrEstimate is set, so
            ' AdoDel connects with StrEstTranDB and StrEstServer as they already stand.
            StrEstimate = TRANDB & ".Dbo."
        End If
		' Every company needs a positive branch number, whatever the company-specific check above
		' allowed.
		If Val(Trim(VB.Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) <= 0 Then
			MsgBox("Invalid Branch")
			CancelNonTagPosting(AdoTransDel, AdoDel)
			Exit Sub
		End If
		AdoDel = New ADODB.Connection
        If AdoDel.State Then AdoDel.Close()
        AdoDel = SKADODBConnection(StrEstTranDB, StrEstServer)
        AdoDel.CommandTimeout = 320
        ' AdoDel writes the balances into the estimate database; AdoTransDel runs the moves, the
        ' estimate and head-office deletes and the flag updates from the main one. Each keeps its
        ' own transaction until the commits at the end.
        AdoDel.BeginTrans()
        StrDataBase = " " & StrDataBase & " "
        ' StrDataBase ends up empty, so it adds only spaces to the filters below.
        StrDataBase = ""
        ' The column list comes from the main table and is used on both sides of the copy, so the
        ' estimate table must have every one of these columns.
        Fields = FetchColADODB("Lot", "", TRANDB, server, 1)
        ' SRR83 does not move Lot rows.
        If UCase(Trim(compcode)) = "SRR83" Then
        Else
            ' The copy and the delete use the same filter (completed lots up to and including the
            ' bill date), so the delete removes what was copied.
            If NonTagStep(AdoTransDel, "insert into Lot(" & Fields & ") select " & Fields & " from " & StrEstimate & "Lot where IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & " and isnull(Completed,'')='Y' ") = True Then
                If NonTagStep(AdoTransDel, "Delete from " & StrEstimate & "Lot where IDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & " and isnull(Completed,'')='Y' ") = True Then
                Else
                    MsgBox("UpDate Failed")
                    CancelNonTagPosting(AdoTransDel, AdoDel)
                    Exit Sub
                End If
            Else
                MsgBox("UpDate Failed")
                CancelNonTagPosting(AdoTransDel, AdoDel)
                Exit Sub
            End If
        End If
        Fields = FetchColADODB("NonTaged", "", TRANDB, server, 1)
        ' Rows with ITYPE 'IP' are never moved or deleted. BckUp='Y' rows are balances written by
        ' an earlier run; they are not copied, but the delete below still removes them from the
        ' estimate database.
        If NonTagStep(AdoTransDel, "insert into NonTaged(" & Fields & ") select " & Fields & " from " & StrEstimate & "NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & " and isnull(ITYPE,'')<>'IP' and isnull(BckUp,'')<>'Y'") = True Then
            If NonTagStep(AdoTransDel, "Delete from " & StrEstimate & "NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & "  and isnull(ITYPE,'')<>'IP' ") = True Then
                ' The same date range is also cleared from the head-office table, limited by
                ' StrBranch.
                If NonTagStep(AdoTransDel, "Delete from [" & conset.HOServer & "]." & conset.HeadTranDB & ".Dbo.NonTaged where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & StrBranch & " and isnull(ITYPE,'')<>'IP' ") = True Then
                Else
                    MsgBox("UpDate Failed")
                    CancelNonTagPosting(AdoTransDel, AdoDel)
                    Exit Sub
                End If
            Else
                MsgBox("UpDate Failed")
                CancelNonTagPosting(AdoTransDel, AdoDel)
                Exit Sub
            End If
        Else
            MsgBox("UpDate Failed")
            CancelNonTagPosting(AdoTransDel, AdoDel)
            Exit Sub
        End If
        Fields = FetchColADODB("NonTagStone", "", TRANDB, server, 1)
        If NonTagStep(AdoTransDel, "insert into NonTagStone(" & Fields & ") select " & Fields & " from " & StrEstimate & "NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & "  and isnull(ITYPE,'')<>'IP'  and isnull(BckUp,'')<>'Y'") = True Then
            If NonTagStep(AdoTransDel, "Delete from " & StrEstimate & "NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & "  and isnull(ITYPE,'')<>'IP' ") = True Then
                If NonTagStep(AdoTransDel, "Delete from [" & conset.HOServer & "]." & conset.HeadTranDB & ".Dbo.NonTagStone where RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' " & StrDataBase & StrBranch & " and isnull(ITYPE,'')<>'IP' ") = True Then
                Else
                    MsgBox("UpDate Failed")
                    CancelNonTagPosting(AdoTransDel, AdoDel)
                    Exit Sub
                End If
            Else
                MsgBox("UpDate Failed")
                CancelNonTagPosting(AdoTransDel, AdoDel)
                Exit Sub
            End If
        Else
            MsgBox("UpDate Failed")
            CancelNonTagPosting(AdoTransDel, AdoDel)
            Exit Sub
        End If
        ' A company code listed in more than one group takes only the first matching branch.
        If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" _
       Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
       Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" _
       Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRR10" Then
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGED set Transfered='Y' where isnull(Transfered,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' ")
        ElseIf UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" _
      Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
       Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
       Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" _
       Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
       Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
       Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
       Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGED set Transfered='Y' where isnull(Transfered,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' ")
            ' These defaults apply to the whole table, not just the date range. They run before
            ' the grouping, so blank sizes and certificates fall into the same groups as 1 and
            ' 'N'.
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGED set SizeCode=1 where isnull(SizeCode,0)=0 ")
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGED set Certificate='N' where isnull(Certificate,'')='' ")
        Else
            ' Rows not yet transferred are blanked rather than marked. They still fail the
            ' Transfered='Y' filter, so they stay out of the balances.
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGED set Transfered='' where isnull(Transfered,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' ")
        End If
        ' Blank OpenCloseSet values become 'N', so blank and 'N' rows net into one group.
        AdoTransDel.Execute("UpDate " & DCon1 & "NONTAGED Set OpenCloseSet='N' where isnull(OpenCloseSet,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'")
        ' Nets every transferred, non-deleted, non-IP row up to the bill date per item key. 'R'
        ' rows add and any other RecIss subtracts; for example, R 10 pcs and I 3 pcs give one 'R'
        ' row of 7 pcs. Each result is dated the bill date and marked BckUp='Y'.
        ST = "insert into " & StrEstTranDB & ".Dbo.NonTaged (RDate,ProCode,SubCode,TagId,Pieces,GrsWeight,NetWeight,LessWeight,TagNo,RateId,StoneAmt,DiamondAmt,OrderRepairNo,Counter,TagType,"
        ST = ST & "LotNo,Branch,"
        ST = ST & "SizeCode, StoneWt, DiamondWt,"
        ST = ST & "OpenCloseSet,StonePcs,DiamondPcs,Certificate,StnWt,DiaWt,StnWtCt,DiaWtCt,StnWtGm,TagPre,DiaWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp) "
        ST = ST & " Select '" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' RDate,isnull(ProCode,0) ProCode,isnull(SubCode,0) SubCode,isnull(TagId,'') TagId,"
        ST = ST & "sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) Pieces,sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) GrsWeight,"
        ST = ST & "sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) NetWeight,sum(Case when RecIss='R' then t.LessWeight else -t.LessWeight end) LessWeight,isnull(TagNo,0) TagNo,"
        ST = ST & "isnull(RateId,0) RateId,sum(Case when RecIss='R' then t.StoneAmt else -t.StoneAmt end) StoneAmt,sum(Case when RecIss='R' then t.DiamondAmt else -t.DiamondAmt end) DiamondAmt,isnull(OrderRepairNo,'') OrderRepairNo,"
        ST = ST & "isnull(Counter,0) Counter,isnull(TagType,0) TagType,"
        ' LotNo is always 0 and Branch is SNo.
        ST = ST & "0," & SNo & ","
        ST = ST & "isnull(SizeCode,0) SizeCode,sum(Case when RecIss='R' then t.StoneWt else -t.StoneWt end) StoneWt,"
        ST = ST & "sum(Case when RecIss='R' then t.DiamondWt else -t.DiamondWt end) DiamondWt,isnull(OpenCloseSet,'') OpenCloseSet,sum(Case when RecIss='R' then t.StonePcs else -t.StonePcs end) StonePcs,"
        ST = ST & "sum(Case when RecIss='R' then t.DiamondPcs else -t.DiamondPcs end) DiamondPcs,isnull(Certificate,'') Certificate,sum(Case when RecIss='R' then t.StnWt else -t.StnWt end) StnWt,"
        ST = ST & "sum(Case when RecIss='R' then t.DiaWt else -t.DiaWt end) DiaWt,sum(Case when RecIss='R' then t.StnWtCt else -t.StnWtCt end) StnWtCt,sum(Case when RecIss='R' then t.DiaWtCt else -t.DiaWtCt end) DiaWtCt,"
        ST = ST & "sum(Case when RecIss='R' then t.StnWtGm else -t.StnWtGm end) StnWtGm,isnull(TagPre,'') TagPre,sum(Case when RecIss='R' then t.DiaWtGm else -t.DiaWtGm end) DiaWtGm,"
        ST = ST & " isnull("
        ' For AEJ12 and SRRG0, Maker is part of the group key, so each maker keeps its own
        ' balance. Otherwise Maker comes from the earliest matching row with a non-zero Maker, or
        ' 0 if there is none.
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            ST = ST & "Maker"
        Else
            ST = ST & "(select Top 1 Maker from [" & server & "]." & DCon1 & "NonTaged with (nolock) where isnull(de,'')<>'Y' and isnull(ITYPE,'')<>'IP' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
            ST = ST & " and isnull(procode,0)=isnull(T.procode,0) and isnull(subcode,0)=isnull(T.subcode,0) and isnull(tagid,'')=isnull(T.tagid,'') and isnull(TagNo,0)=isnull(T.TagNo,0)"
            ST = ST & " and isnull(OrderRepairNo,'')=isnull(T.OrderRepairNo,'') and isnull(Counter,0)=isnull(T.Counter,0) and isnull(TagType,0)=isnull(T.TagType,0) and isnull(SizeCode,0)=isnull(T.SizeCode,0)"
            ST = ST & " and isnull(OpenCloseSet,'')=isnull(T.OpenCloseSet,'') and isnull(Certificate,'')=isnull(T.Certificate,'') and isnull(OrderNo,'')=isnull(T.OrderNo,'') and isnull(DealerTagId,'')=isnull(T.DealerTagId,'') "
            ST = ST & " and isnull(RateId,0)=isnull(T.RateId,0) and isnull(TagPre,'')=isnull(T.TagPre,'') and isnull(Maker,0)<>0 Order by RDate)"
        End If
        ST = ST & ",0) Maker,"
        ST = ST & " 'R' RecIss,isnull(OrderNo,'') OrderNo,isnull(DealerTagId,'') DealerTagId,'Y' BckUp"
        ' The source is read through the server-qualified main database from the estimate
        ' connection, so that name must resolve there; the server's name is bracketed, as a name
        ' such as "127.0.0.1,14330" or HOST\INSTANCE is no plain identifier. NOLOCK lets this
        ' statement see the Transfered flags that AdoTransDel has set but not yet committed.
        ' Without it, the read would wait on that transaction, which commits only at the end.
        ST = ST & " from [" & server & "]." & DCon1 & "NonTaged T with (nolock) where isnull(T.De,'')<>'Y'  and isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' group by isnull(procode,0),isnull(subcode,0),isnull(tagid,''),isnull(TagNo,0),isnull(OrderRepairNo,''),"
        ST = ST & "isnull(Counter,0),isnull(TagType,0),"
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            ST = ST & "isnull(Maker,0),"
        End If
        ST = ST & "isnull(SizeCode,0),isnull(OpenCloseSet,''),isnull(Certificate,''),isnull(OrderNo,''),isnull(DealerTagId,''),isnull(RateId,0),isnull(TagPre,'')"
        ' Groups whose pieces, gross weight and net weight all net to zero are dropped. A group
        ' with zero pieces but a non-zero weight is still carried forward.
        ST = ST & " having (isnull(sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.NetWeight else -t.NetWeight end) ,0) <>0)"
        AdoDel.Execute(ST)
        If UCase(Trim(compcode)) = "SRILJ" Or UCase(Trim(compcode)) = "SRR69" Or UCase(Trim(compcode)) = "SRR70" Or UCase(Trim(compcode)) = "SRR87" _
         Or UCase(Trim(compcode)) = "SRR88" Or UCase(Trim(compcode)) = "SRRV0" Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" _
         Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" Or UCase(Trim(compcode)) = "SRR84" Or UCase(Trim(compcode)) = "SRR85" _
         Or UCase(Trim(compcode)) = "SRIKA" Or UCase(Trim(compcode)) = "SRR10" Then
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGSTONE set Transfered='Y' where isnull(Transfered,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'")
        ElseIf UCase(Trim(compcode)) = "IIIII" Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "SRR83" _
          Or UCase(Trim(compcode)) = "SRRL0" Or UCase(Trim(compcode)) = "SRRG0" Or UCase(Trim(compcode)) = "MMMMM" Or UCase(Trim(compcode)) = "IIIII" _
           Or UCase(Trim(compcode)) = "RRRRR" Or UCase(Trim(compcode)) = "JJJJJ" Or UCase(Trim(compcode)) = "NNNNN" Or UCase(Trim(compcode)) = "SRRQ0" _
            Or UCase(Trim(compcode)) = "SRRE0" Or UCase(Trim(compcode)) = "DDDDD" Or UCase(Trim(compcode)) = "KKKKK" Or UCase(Trim(compcode)) = "SRRV0" _
           Or UCase(Trim(compcode)) = "SRR11" Or UCase(Trim(compcode)) = "SRRAQ" Or UCase(Trim(compcode)) = "SRRAR" Or UCase(Trim(compcode)) = "SRRA0" _
           Or UCase(Trim(compcode)) = "SRRD0" Or UCase(Trim(compcode)) = "SRRB4" Or UCase(Trim(compcode)) = "SRRB5" Or UCase(Trim(compcode)) = "SRRR0" _
           Or UCase(Trim(compcode)) = "SRRA4" Or UCase(Trim(compcode)) = "SRRE8" Or UCase(Trim(compcode)) = "SRRH0" Or UCase(Trim(compcode)) = "SRRI0" _
           Or UCase(Trim(compcode)) = "SRRC8" Or UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRA7" Or UCase(Trim(compcode)) = "SRR86" Then
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGSTONE set Transfered='Y' where isnull(Transfered,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'")
        Else
            AdoTransDel.Execute("Update " & DCon1 & "NONTAGSTONE set Transfered='' where isnull(Transfered,'')<>'Y'  and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'")
        End If
        AdoTransDel.Execute("UpDate " & DCon1 & "NonTagStone Set OpenCloseSet='N' where isnull(OpenCloseSet,'')<>'Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'")
        ' Same netting as for NonTaged. The stone codes, stone tag type and size, DiaStone and PCG
        ' are added to the group key.
        ST = "insert into " & StrEstTranDB & ".Dbo.NONTAGSTONE (RDate,ProCode,StoneProCode,SubCode,StoneSubCode,TagId,Pieces,GrsWeight,TagNo,OrderRepairNo,Counter,TagType,StTagType,LotNo,Branch,SizeCode,StSizeCode,OpenCloseSet,Certificate,StnWt,"
        ST = ST & "DiaWt,DiaStnWt,DiaStnWtCt,DiaStnWtGm,Maker,RecIss,OrderNo,DealerTagId,BckUp,DiaStone,TagPre,PCG) "
        ST = ST & " Select '" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' RDate,isnull(ProCode,0) ProCode,isnull(StoneProCode,0) StoneProCode,isnull(SubCode,0) SubCode,"
        ST = ST & "isnull(StoneSubCode,0) StoneSubCode,isnull(TagId,'') TagId,sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) Pieces,"
        ST = ST & "sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) GrsWeight,isnull(TagNo,0) TagNo,isnull(OrderRepairNo,'') OrderRepairNo,"
        ST = ST & "isnull(Counter,0) Counter,isnull(TagType,0) TagType,isnull(StTagType,0) StTagType,"
        ST = ST & "0," & SNo & ","
        ST = ST & "isnull(SizeCode,0) SizeCode,isnull(StSizeCode,0) StSizeCode,"
        ST = ST & "isnull(OpenCloseSet,'') OpenCloseSet,isnull(Certificate,'') Certificate,sum(Case when RecIss='R' then t.StnWt else -t.StnWt end) StnWt,sum(Case when RecIss='R' then t.DiaWt else -t.DiaWt end) DiaWt,"
        ST = ST & "sum(Case when RecIss='R' then t.DiaStnWt else -t.DiaStnWt end) DiaStnWt,sum(Case when RecIss='R' then t.DiaStnWtCt else -t.DiaStnWtCt end) DiaStnWtCt,sum(Case when RecIss='R' then t.DiaStnWtGm else -t.DiaStnWtGm end) DiaStnWtGm,"
        ST = ST & " isnull("
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            ST = ST & "Maker"
        Else
            ST = ST & "(select Top 1 Maker from [" & server & "]." & DCon1 & "NONTAGSTONE with (nolock) where isnull(de,'')<>'Y' and isnull(ITYPE,'')<>'IP' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "'"
            ST = ST & " and isnull(procode,0)=isnull(T.procode,0) and isnull(subcode,0)=isnull(T.subcode,0) and isnull(tagid,'')=isnull(T.tagid,'') and isnull(TagNo,0)=isnull(T.TagNo,0)"
            ST = ST & " and isnull(OrderRepairNo,'')=isnull(T.OrderRepairNo,'') and isnull(Counter,0)=isnull(T.Counter,0) and isnull(TagType,0)=isnull(T.TagType,0) and isnull(SizeCode,0)=isnull(T.SizeCode,0)"
            ST = ST & " and isnull(OpenCloseSet,'')=isnull(T.OpenCloseSet,'') and isnull(Certificate,'')=isnull(T.Certificate,'') and isnull(OrderNo,'')=isnull(T.OrderNo,'') and isnull(DealerTagId,'')=isnull(T.DealerTagId,'') and isnull(StoneProCode,0)=isnull(T.StoneProCode,0) and isnull(StoneSubCode,0)=isnull(T.StoneSubCode,0) and isnull(StTagType,0)=isnull(T.StTagType,0) and isnull(StSizeCode,0)=isnull(T.StSizeCode,0) "
            ST = ST & " and isnull(RateId,0)=isnull(T.RateId,0) and isnull(TagPre,'')=isnull(T.TagPre,'') and isnull(Maker,0)<>0 Order by RDate)"
        End If
        ST = ST & ",0) Maker,"
        ST = ST & "'R' RecIss,isnull(OrderNo,'') OrderNo,isnull(DealerTagId,'') DealerTagId,'Y' BckUp,isnull(DiaStone,'') DiaStone,isnull(TagPre,'') TagPre,isnull(PCG,'') PCG "
        ST = ST & " from [" & server & "]." & DCon1 & "NONTAGSTONE T with (nolock) where isnull(T.De,'')<>'Y'  and isnull(ITYPE,'')<>'IP' and isnull(Transfered,'')='Y' and RDate<='" & Format(DtpBillDate.Value, "dd/MMM/yyyy") & "' group by isnull(procode,0),isnull(subcode,0),isnull(tagid,''),isnull(TagNo,0),isnull(OrderRepairNo,''),isnull(StoneProCode,0),isnull(StoneSubCode,0),isnull(StTagType,0),isnull(StSizeCode,0),isnull(DiaStone,''),isnull(PCG,''),"
        ST = ST & "isnull(Counter,0),isnull(TagType,0),"
        If UCase(Trim(compcode)) = "AEJ12" Or UCase(Trim(compcode)) = "SRRG0" Then
            ST = ST & "isnull(Maker,0),"
        End If
        ST = ST & "isnull(SizeCode,0),isnull(OpenCloseSet,''),isnull(Certificate,''),isnull(OrderNo,''),isnull(DealerTagId,''),isnull(RateId,0),isnull(TagPre,'')"
        ' Stone groups are also kept when only the stone or diamond weight is non-zero.
        ST = ST & "having (isnull(sum(Case when RecIss='R' then t.Pieces else -t.Pieces end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.GrsWeight else -t.GrsWeight end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.StnWt else -t.StnWt end) ,0) <>0 or isnull(sum(Case when RecIss='R' then t.DiaWt else -t.DiaWt end) ,0) <>0)"
        AdoDel.Execute(ST)
        ' The estimate side commits first, then the main side's moves, deletes and flag updates.
        AdoDel.CommitTrans()
        AdoTransDel.CommitTrans()
        AdoDel.Close()
        AdoTransDel.Close()
        MsgBox("NonTag Posting Over")
    End Sub

	Private Sub CancelNonTagPosting(ByVal TransCon As ADODB.Connection, ByVal EstCon As ADODB.Connection)
		If Not EstCon Is Nothing AndAlso EstCon.State Then
			EstCon.RollbackTrans()
			EstCon.Close()
		End If
		If Not TransCon Is Nothing AndAlso TransCon.State Then
			TransCon.RollbackTrans()
			TransCon.Close()
		End If
	End Sub

	''' <summary>
	''' Runs one move or delete of the posting on Con, inside its transaction. False, after the
	''' error's message, when it fails.
	''' </summary>
	Private Function NonTagStep(ByVal Con As ADODB.Connection, ByVal Sql As String) As Boolean
		Try
			Con.Execute(Sql)
			Return True
		Catch ex As Exception
			MsgBox(ex.Message)
			Return False
		End Try
	End Function
End Class
