' Builds a stock-on-hand snapshot up to the chosen date from one or more branch transaction
' databases and condenses it into a per-tag, per-product summary table. StocksSolrera picks
' database prefixes from the branch list and runs one UNION ALL SELECT INTO that fills
' SKTAGCHPLUSS<Node_ID>. It then sets Branch from CostCode, optionally keeps only the requested
' branches, and groups the rows into SKTAGCHPLUSS1<Node_ID>. Both table names end in Node_ID, so
' each node gets its own pair. The stock-group list handlers restrict and reload the product-group
' list and set focus colours.
Partial Public Class FrmReOrderLevelJewellers
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilter is appended verbatim after several WHERE clauses, and StrBranch after "where
    ''' isnull(Branch,0)&lt;&gt;0", so both must be empty or begin with a connector such as " and ".
    ''' </summary>
    Private Sub StocksSolrera(ByVal StrFilter As String, ByVal SizeFilter As String, ByVal StrBranch As String)
        Dim cn As SqlClient.SqlConnection
        Dim i As Integer
        Dim ssql1 As String
        Dim FDATE As Date, TDATE As Date
        Dim Tagtype As Boolean
        Dim ratefield As String = ""
        Dim getwssql As String = ""
        Tagtype = False
        Dim locprofit As Boolean = False
        ' The start date is fixed, so every movement up to TDATE is summed and the result is the
        ' cumulative balance on that day.
        FDATE = "31/Dec/2000"
        TDATE = Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy")
        ' This overwrites the previous assignment, so TDATE ends up as the picker's own date.
        TDATE = Format(DtpToDate.Value, "dd/MMM/yyyy")

        ratefield = "Rate"

        getwssql = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            getwssql = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(getwssql) <> "" Then
                getwssql = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & getwssql
                ' Mid from Len-3 takes the last four characters of the trimmed TRANDB and appends
                ' them to the server.code prefix.
                getwssql = getwssql & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If

        cn = New SqlClient.SqlConnection
        ssql1 = ""

        cn.ConnectionString = TranStr
        cn.Open()
        i = 0
        Dim DbaseName() As String
        ' Slots 0 to 100 are available, so at most 101 databases can be combined.
        ReDim DbaseName(100)
        ' This bound is kept only when the first "all" entry is checked, which fills exactly slots
        ' 0 to 2.
        i = 2
        ssql1 = ""
        ' In each prefix, Mid(TRANDB, 6, 4) copies the four characters of TRANDB that start at
        ' position 6.
        If LstBranch.Items(0).Checked = True Then
            DbaseName(1) = "[203.0.113.10].AKJA" & Mid(TRANDB, 6, 4) + ".Dbo."
            DbaseName(2) = "[203.0.113.20].ARJA" & Mid(TRANDB, 6, 4) + ".Dbo."
            DbaseName(0) = "Solrera_Tuty.AIJA" & Mid(TRANDB, 6, 4) + ".Dbo."
        ElseIf LstBranch.CheckedItems.Count <= 0 Then
            ' With nothing checked, the loop runs once for slot 0, which is Nothing and
            ' concatenates as "", so the table names are left unqualified.
            i = 0
        Else
            ' Starting at -1 puts the first checked branch in slot 0 and leaves i at the last
            ' filled index.
            i = -1
            For VARI As Integer = 1 To LstBranch.Items.Count - 1
                If LstBranch.Items(VARI).Checked = True Then
                    i = i + 1
                    ' The code is whatever follows the backtick in the item text, e.g. "Tuty `2"
                    ' gives Val("2") = 2. Codes other than 2, 3 and 4 still advance i but leave
                    ' that slot Nothing.
                    If Val(Trim(Mid(LstBranch.Items(VARI).Text, InStr(Trim(LstBranch.Items(VARI).Text), "`") + 1))) = 2 Then
                        DbaseName(i) = "Solrera_Tuty.AIJA" & Mid(TRANDB, 6, 4) + ".Dbo."
                    ElseIf Val(Trim(Mid(LstBranch.Items(VARI).Text, InStr(Trim(LstBranch.Items(VARI).Text), "`") + 1))) = 3 Then
                        DbaseName(i) = "[203.0.113.10].AKJA" & Mid(TRANDB, 6, 4) + ".Dbo."
                    ElseIf Val(Trim(Mid(LstBranch.Items(VARI).Text, InStr(Trim(LstBranch.Items(VARI).Text), "`") + 1))) = 4 Then
                        DbaseName(i) = "[203.0.113.20].ARJA" & Mid(TRANDB, 6, 4) + ".Dbo."
                    End If
                End If
            Next
        End If

        ' Each database contributes five SELECTs: tagged items still in stock, non-tagged
        ' receipts, negated non-tagged issues, and zero-quantity rows for tag stones of type T and
        ' type D.
        For VARI1 As Integer = 0 To i
            getwssql = ""
            If Trim(ssql1) <> "" Then ssql1 = ssql1 & " union all "

            ' UNION ALL matches columns by position, so every branch must list the same columns in
            ' this order. The first SELECT's aliases name the columns of the created table.
            ssql1 = ssql1 & " Select 0 SNO,Null BType,Null Remarks,PlusDate RDate,'' De,TagNo TagID,T.TagNo," & _
                           "Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(ratefield) & ",0)*isnull(Pieces,0) RateId," & _
                           "Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                           "0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate IDate,Null LotNo,0 Rno," & _
                           "Procode,SubCode,Null TagType,SizeCode,Branch,CostCode,Null PictPath "

            ' Only the first database's first SELECT carries INTO, so the whole union creates the
            ' table in a single statement.
            ssql1 = ssql1 & IIf(VARI1 = 0, " into " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " ", "")
            ' A tag counts as in stock if it was added in the range and either has no MinusDate or
            ' was removed after TDATE.
            ssql1 = ssql1 & " from " & DbaseName(VARI1) & _
                            "Taged T with (nolock) where Plusdate Between '" & _
                            Format(FDATE, "dd/MMM/yyyy") & "' and '" & Format(TDATE, "dd/MMM/yyyy") & _
                            "' and (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(TDATE, "dd/MMM/yyyy") & "') "
            ' The same filter is appended to every branch, so it may only reference columns
            ' present in Taged, NonTaged and TagStone.
            ssql1 = ssql1 & StrFilter


            ssql1 = ssql1 & " union all " & _
                             "Select 0 SNO,Null BType,Null Remarks,TranDate RDate,'' De,Null TagId,Null TagNo," & _
                              "Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(ratefield) & ",0)*isnull(Pieces,0) RateID," & _
                              "Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                              "0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,TranDate IDate,Null LotNo," & _
                              "0 Rno,Procode,SubCode,Null TagType,Null SizeCode,Null Branch,CostCode,Null PictPath from " & DbaseName(VARI1) & _
                              "NonTaged T with (nolock) where TranDate Between '" & _
                              Format(FDATE, "dd/MMM/yyyy") & "' and '" & Format(TDATE, "dd/MMM/yyyy") & _
                              "' and isnull(T.BillStatus,'')<>'C' and ReceIssue='R' "

            ssql1 = ssql1 & StrFilter


            ' Issues are negated so that summing gives net stock. For example, receiving 10 pieces
            ' and issuing 3 sums to 10 + (-3) = 7.
            ssql1 = ssql1 & " union all " & _
                              "Select 0 SNO,Null BType,Null Remarks,TranDate RDate,'' De,Null TagId,Null TagNo," & _
                              "isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight," & _
                              "isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(ratefield) & ",0))*-1 RateId," & _
                              "Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                              "0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,TranDate IDate,Null LotNo," & _
                              "0 Rno,Procode,SubCode,Null TagType,Null SizeCode,Null Branch,CostCode,Null PictPath from " & DbaseName(VARI1) & _
                              "NonTaged T with (nolock) where TranDate Between '" & _
                              Format(FDATE, "dd/MMM/yyyy") & "' and '" & Format(TDATE, "dd/MMM/yyyy") & _
                              "' and isnull(T.BillStatus,'')<>'C'  and ReceIssue='I' "

            ssql1 = ssql1 & StrFilter


            ' RDate comes from the latest PlusDate of the same tag in Taged. A stone row whose tag
            ' is absent gets a null RDate and is dropped by the later date range.
            ssql1 = ssql1 & " union all " & _
                             "Select 0 SNO,Null BType,Null Remarks,(Select Max(PlusDate) from " & _
                             DbaseName(VARI1) & "Taged with (nolock) where TagNo=T.TagNo) RDate,'' De," & _
                             "TagNo TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId," & _
                             "Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                             "0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate MinusDate," & _
                             "Null LotNo,0 Rno,Procode,SubCode,Null TagType,SizeCode,Null Branch,CostCode,Null PictPath " & _
                             " from " & DbaseName(VARI1) & "TagStone T with (nolock) where isnull(type,'')='T' " & _
                             "and (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(TDATE, "dd/MMM/yyyy") & "') "
            ssql1 = ssql1 & StrFilter
            ' Grouping collapses a tag's several stone rows into one row per tag, product, size
            ' and cost code.
            ssql1 = ssql1 & " group by TagNo,T.TagNo,MinusDate,ProCode,SubCode,SizeCode,CostCode"

            ssql1 = ssql1 & " union all " & _
                            "Select 0 SNO,Null BType,Null Remarks,(Select Max(PlusDate) from " & _
                            DbaseName(VARI1) & "Taged with (nolock) where TagNo=T.TagNo) RDate,'' De," & _
                            "TagNo TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId," & _
                            "Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs," & _
                            "0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate IDate," & _
                            "Null LotNo,0 Rno,Procode,SubCode,Null TagType,SizeCode,Null Branch,CostCode,Null PictPath " & _
                            " from " & DbaseName(VARI1) & "TagStone T with (nolock) where isnull(Type,'')='D' and " & _
                            " (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(TDATE, "dd/MMM/yyyy") & "') "
            ssql1 = ssql1 & StrFilter
            ssql1 = ssql1 & " group by TagNo,T.TagNo,MinusDate,ProCode,SubCode,SizeCode,CostCode"

        Next

        ' SELECT INTO creates its target and fails if it already exists, so this call with the
        ' same table name comes first.
        SKCLEAR("SKTAGCHPLUSS" + Trim(Node_ID), RepTranCon)
        SKCREATE(ssql1, TranCon)
        ' Branch is rebuilt from CostCode: HO→1, TU→2, KV→3, RJ→4, and anything else→1. This
        ' replaces any Branch value carried over from Taged.
        SKCREATE("UpDate " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & _
        " Set Branch=(case when costcode='HO' then 1 when costcode='TU' then 2 " & _
        "when costcode='KV' then 3 when costcode='RJ' then 4 else 1 end)", TranCon)
        ' Matching rows are marked with CostCode '.' and every unmarked row is then deleted,
        ' leaving only the requested branches.
        If Trim(StrBranch) <> "" Then
            SKCREATE("UpDate " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & _
            " Set CostCode='.' where isnull(Branch,0)<>0 " & StrBranch, TranCon)

            SKCREATE("delete from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & _
            " where isnull(CostCode,'')<>'.' ", TranCon)
        End If

        ' Forcing Tagtype to True makes every IIf below choose the TagId variant, so the summary
        ' is grouped per tag.
        Tagtype = True
        ' Remarks holds the average rate per piece, sum(RateID)/sum(Pieces) rounded to 2 places,
        ' or null when pieces total zero. For example, RateID 1500 over 4 pieces gives 375.00.
        ' RateID itself is rate×pieces per row.
        ssql1 = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & _
                 IIf(Tagtype = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight," & _
                 "sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID," & _
                 "Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm," & _
                 "sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt," & _
                 "Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode," & _
                 "T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & _
                 IIf(Tagtype = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(Node_ID) & _
                 " from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " T with (nolock) inner join " & MAINDB & ".DBO.Product P with (nolock) on " & _
                 "P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S with (nolock) on S.Procode=T.Procode " & _
                 "and S.Subcode=T.Subcode where Rdate Between '" & Format(FDATE, "dd/MMM/yyyy") & "' and '" & Format(TDATE, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "

        ' StrFilter is applied again, now to the snapshot table, so its columns must exist there
        ' as well.
        ssql1 = ssql1 & StrFilter
        ssql1 = ssql1 & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(Tagtype = True, ",T.TagId", "")
        SKCLEAR("SKTAGCHPLUSS1" + Trim(Node_ID), RepTranCon)
        SKCREATE(ssql1, TranCon)
        cn.Close()


    End Sub
    Private Sub TxtMaxPcs_TextChanged(sender As Object, e As EventArgs) Handles TxtMaxPcs.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles ChkMaxPcs.CheckedChanged

    End Sub
    ''' <summary>
    ''' Entering highlights the list through BackColorSk with mode 1, and leaving restores it with
    ''' mode 0.
    ''' </summary>
    Private Sub LstStockGroup_Enter(sender As Object, e As System.EventArgs) Handles LstStockGroup.Enter
        BackColorSk(sender, 1)

    End Sub
    ''' <summary>
    ''' Enter turns the checked stock groups into a code filter and reloads the product groups. F1
    ''' reloads the stock-group list itself.
    ''' </summary>
    Private Sub LstStockGroup_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        Dim Str As String
        Dim i As Integer
        If e.KeyCode = Keys.Enter Then
            Str = ""
            ' When the first "all" entry is checked, Str stays empty and product groups are not
            ' restricted.
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For i = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(i).Checked = True Then
                        If Trim(Str) <> "" Then Str = Str + ","
                        ' Each code is the number after the backtick in the item text, and codes
                        ' are joined with commas.
                        Str = Str & Val(Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)))
                    End If
                Next
                ' When the "all" entry is unchecked and no group is checked, the user is warned
                ' and the product list is left unchanged.
                If Trim(Str) = "" Then MsgBox("Please Select Any Stock Group") : Exit Sub
            End If
            ' For example, codes 3 and 7 become " and isnull(StockGroupCode,0) in (3,7) ".
            If Trim(Str) <> "" Then Str = " and isnull(StockGroupCode,0) in (" & Str & ") "
            LstProductGroup = FillListView(LstProductGroup, 550, "select ProductGroup Name,ProductGroupCode Code from ProductGroup with (nolock) where isnull(active,'')<>'N' " & Str & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()

        ElseIf e.KeyCode = Keys.F1 Then
            ' Only active stock groups are listed, ordered by name.
            LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup with (nolock) where isnull(active,'')<>'N' order by Name", MainCon, "ALL")
        End If
    End Sub

    Private Sub LstStockGroup_Leave(sender As Object, e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)

    End Sub

    ''' <summary>
    ''' Entering the product list highlights it the same way as the stock-group list.
    ''' </summary>
    Private Sub LstProduct_Enter(sender As Object, e As System.EventArgs) Handles LstProduct.Enter
        BackColorSk(sender, 1)

    End Sub
End Class
