' Builds a per-workstation stock-on-hand snapshot in two SQL stages. Stocks first unions tagged,
' non-tagged and stone rows as at the To date into a work table named SKTAGCHPLUSS plus the node
' id. When the estimate parameters are set, it adds the same rows from a second database. It then
' overwrites size, tag type and branch on that table according to the form's controls and the
' company code. Finally it aggregates the table per product, sub product, tag type, size, branch
' and tag id into SKTAGCHPLUSS1 plus the node id, so the updates must run between the two stages
' because the second stage groups on the columns they overwrite.
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilter is pasted verbatim after every WHERE clause and before each GROUP BY. It must
    ''' therefore be empty or a run of extra conditions, such as one starting with " and ", and use
    ''' only columns that Taged, NonTaged, TagStone and NonTagStone all have. Nothing is returned;
    ''' the results live in the two work tables.
    ''' </summary>
    Private Sub Stocks(ByVal StrFilter As String)
        Dim StrSql As String
        Dim i As Integer
        Dim RateColumn As String = ""
        Dim DBStr As String = ""
        Dim DBStr1 As String = ""
        Dim DBStr2 As String = ""
        Dim Vform As Boolean = False
        Dim TagPlus As Boolean = False
        Dim PDate, TDate As Date
        ' The lower bound is fixed, so every record dated from the end of 2000 up to the chosen To
        ' date counts. Formatting the picker value to dd/MMM/yyyy and converting it back drops its
        ' time part, so the SQL literals hold only a date.
        PDate = "31/Dec/2000" : TDate = Format(DtpToDate.Value, "dd/MMM/yyyy")
        RateColumn = "RateID" : DBStr = ""
        ' When both estimate parameters are set, DBStr becomes a prefix made of the server, a dot,
        ' the estimate code followed by the last four characters of TRANDB, and ".Dbo.". For a
        ' trimmed TRANDB of ten characters, Mid starts at position 7 and takes characters 7 to 10.
        ' If either parameter is blank, DBStr stays empty and only the current database is read.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            DBStr = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(DBStr) <> "" Then
                DBStr = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & DBStr
                DBStr = DBStr & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If
        End If
        StrSql = ""
        i = 0 : Dim DBArr(100) As String : i = 0
        ' i is the last pass index: 0 reads only the current database, and 1 adds a second pass
        ' over the prefixed database.
        If Trim(DBStr) <> "" Then i = 1
        StrSql = ""
        ' Each pass appends the same eight SELECTs, and passes after the first are joined with
        ' union all, so both databases land in one result set.
        For K As Integer = 0 To i
            DBArr(K) = ""
            If K = 1 Then DBArr(K) = DBStr
            If Trim(StrSql) <> "" Then
                StrSql = StrSql & " union all "
            End If
            ' Every SELECT in the union must list the same columns in the same order, and the
            ' first one's aliases name the work table's columns. RateId here is rate times pieces,
            ' so summed RateId can later be divided by summed pieces to give an average rate.
            StrSql = StrSql & " Select 0 SNO,BType,Remarks,RDate,StockDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateColumn) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            ' For SRRH0, a row flagged RE reports its StockBranchTo branch when that is non-zero
            ' and its own Branch otherwise. The same expression is repeated in each SELECT and
            ' each GROUP BY because a grouped query must group on exactly the expression it
            ' selects.
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            ' Only the first pass adds INTO, which in SQL Server belongs to the first SELECT of a
            ' union and creates the table from the whole union. Tagged rows count while they are
            ' not issued, meaning IDate is empty or later than the To date. Rows with De set to
            ' 'Y' are skipped in every branch.
            StrSql = StrSql & "PictPath " & IIf(K = 0, " into " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(conset.Node_ID) & " ", "") & " from " & DBArr(K) & "Taged T with (nolock) where Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TDate, "dd/MMM/yyyy") & "') "
            StrSql = StrSql & StrFilter
            ' Non-tagged receipts, RecIss 'R', add stock as positive quantities.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(RateColumn) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            ' The BckUp exclusion is added only on the second-database pass, when K is above 0.
            StrSql = StrSql & "PictPath from " & DBArr(K) & "NonTaged T with (nolock) where Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            StrSql = StrSql & StrFilter
            ' Non-tagged issues, RecIss 'I', are negated so that summing receipts and issues
            ' leaves net stock. For example, 10 pieces received and 3 issued sum to 7.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(RateColumn) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath from " & DBArr(K) & "NonTaged T with (nolock) where Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSql = StrSql & StrFilter
            ' Tag stones with DiaStone 'T' fill only the stone columns, and those with 'D' fill
            ' only the diamond columns, leaving the others zero. This lets one row layout carry
            ' both kinds, which add up cleanly in the second stage.
            StrSql = StrSql & " union all Select 0 SNO,BType,Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath  from " & DBArr(K) & "TagStone T with (nolock) where isnull(DiaStone,'')='T' and Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TDate, "dd/MMM/yyyy") & "') "
            StrSql = StrSql & StrFilter
            ' Every non-aggregated selected column must appear here; Remarks is grouped for tag
            ' stones because it is selected as stored.
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath,Remarks"
            StrSql = StrSql & " union all Select 0 SNO,BType,Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath  from " & DBArr(K) & "TagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(TDate, "dd/MMM/yyyy") & "') "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath,Remarks"
            ' Non-tagged stones follow the same rule as non-tagged items, receipts positive and
            ' issues negative, with Remarks set to Null so it does not need grouping.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath  from " & DBArr(K) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PICTPATH"
            ' Stone issues are negated after summing, so a receipt of 5 stones and an issue of 2
            ' net to 3 in the second stage.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath  from " & DBArr(K) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PICTPATH"
            ' Diamond receipts fill only the diamond columns, mirroring the stone receipt branch
            ' above.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath  from " & DBArr(K) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PICTPATH"
            ' Diamond issues are negated in the same way as stone issues.
            StrSql = StrSql & " union all Select 0 SNO,BType,Null Remarks,RDate,StockDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end) Branch,"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath from " & DBArr(K) & "NonTagStone T with (nolock) where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(K > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            StrSql = StrSql & StrFilter
            StrSql = StrSql & " group by BType,RDate,StockDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Then
                StrSql = StrSql & "(Case when isnull(T.Flag,'')='RE' then (case when isnull(T.StockBranchTo,0)=0 then Branch else isnull(T.StockBranchTo,0) end)  else Branch end),"
            Else
                StrSql = StrSql & "Branch,"
            End If
            StrSql = StrSql & "PictPath"
        Next
        ' SKCLEAR receives the same per-node name before SELECT ... INTO runs, because that
        ' statement creates the table and cannot target one that already exists. The node suffix
        ' keeps each workstation's snapshot separate. The build runs on TranCon, while the clear
        ' and the updates use RepTranCon.
        conset.SKCLEAR("SKTAGCHPLUSS" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCREATE(StrSql, conset.TranCon)
        ' With size not chosen, every SizeCode becomes 0, so the second stage folds all sizes of a
        ' product into one group.
        If ChkSize.Checked = False Then
            ' Any failing update shows a message and leaves before the second stage, so
            ' SKTAGCHPLUSS1 is not rebuilt on that run.
            If conset.SKCREATE("UpDate SKTAGCHPLUSS" & Trim(conset.Node_ID) & " Set SizeCode=0 ", conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
            End If
        End If
        ' With no brand ticked, or with the first list entry ticked, TagType is zeroed so brands
        ' are not split into separate groups.
        If LstBrand.CheckedItems.Count <= 0 Or LstBrand.Items(0).Checked = True Then
            If conset.SKCREATE("UpDate SKTAGCHPLUSS" & Trim(conset.Node_ID) & " Set TagType=0 ", conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
            End If
        End If
        ' For AEJ12, all stock is reported under branch 1, which merges branches in the second
        ' stage.
        If UCase(Trim(conset.compcode)) = "AEJ12" Then
            If conset.SKCREATE("UpDate SKTAGCHPLUSS" & Trim(conset.Node_ID) & " Set Branch=1 ", conset.RepTranCon) = False Then
                MsgBox("Create Error. Kindly ReTry", MsgBoxStyle.Critical, "S.Solsatro") : Exit Sub
            End If
        End If
        ' TagPlus is set True just before use, so each IIf below takes its first branch. Plus and
        ' stock dates become the latest in each group, and TagId is both selected and added to
        ' GROUP BY.
        TagPlus = True
        '========== Group By Clause =================
        If ChkDiamondCt.Checked = False Then
            ' The default layout reports metal weights, grouped per product, sub product, tag
            ' type, size, branch and tag id.
            StrSql = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName," & IIf(TagPlus = True, " max(T.RDate)", " Null") & " PlusDate," & IIf(TagPlus = True, " max(T.StockDate)", " Null") & " StockDate," & IIf(TagPlus = True, " T.TagId", " Null") & " TagId,"
            ' For these company codes, Pieces is the constant 1 per group whatever the stock
            ' count, while the Remarks average below still divides by the real piece sum.
            If UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                StrSql = StrSql & "1 Pieces,"
            Else
                StrSql = StrSql & "sum(T.Pieces) Pieces,"
            End If
            ' Remarks holds the average rate per piece: summed RateID over summed Pieces, rounded
            ' to two places, or Null when pieces net to zero. For example, 2 pieces at 100 and 1
            ' piece at 400 give RateID 200 + 400 = 600, and 600 / 3 = 200.00. The inner join to
            ' Product drops rows whose product code is missing there, while the left join keeps
            ' rows without a sub product, giving them a Null name.
            StrSql = StrSql & "sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(TagPlus = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " from " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T with (nolock) inner join " & conset.MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
            StrSql = StrSql & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(TagPlus = True, ",T.TagId", "")
        Else
            StrSql = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName," & IIf(TagPlus = True, " max(T.RDate)", " Null") & " PlusDate," & IIf(TagPlus = True, " max(T.StockDate)", " Null") & " StockDate," & IIf(TagPlus = True, " T.TagId", " Null") & " TagId,"
            If UCase(Trim(conset.compcode)) = "SRRH0" Or UCase(Trim(conset.compcode)) = "SRRA4" Or UCase(Trim(conset.compcode)) = "SRRI0" Or UCase(Trim(conset.compcode)) = "SRRC8" Or UCase(Trim(conset.compcode)) = "SRRE8" Or UCase(Trim(conset.compcode)) = "SRR83" Then
                StrSql = StrSql & "1 Pieces,"
            Else
                StrSql = StrSql & "sum(T.Pieces) Pieces,"
            End If
            ' With diamond carats chosen, GrsWeight and NetWeight both carry the summed diamond
            ' carats and LessWeight is 0. Every other column matches the default layout, so later
            ' readers of the table see the same columns either way.
            StrSql = StrSql & "sum(T.DiaWtCt) GrsWeight,sum(T.DiaWtCt) NetWeight,0 LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(TagPlus = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " from " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T with (nolock) inner join " & conset.MAINDB & ".DBO.Product P with (nolock) on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(PDate, "dd/MMM/yyyy") & "' and '" & Format(TDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
            StrSql = StrSql & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(TagPlus = True, ",T.TagId", "")
        End If
        ' This uses the same clear-then-create order as the first stage and reads the snapshot
        ' just built and adjusted above.
        conset.SKCLEAR("SKTAGCHPLUSS1" & Trim(conset.Node_ID), conset.RepTranCon)
        conset.SKCREATE(StrSql, conset.TranCon)

    End Sub
End Class
