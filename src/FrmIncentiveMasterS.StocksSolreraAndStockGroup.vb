' Builds a stock report for the chosen branches and supplies the stock-group pick-list handlers.
' StocksSolrera writes one large SQL UNION ALL over each branch database's Taged, NonTaged and
' TagStone tables. It materialises the result into a working table SKTAGCHPLUSS<Node_ID>, tags and
' filters that table by branch, then sums it with product names into SKTAGCHPLUSS1<Node_ID>. Those
' steps must run in that order, because each one reads the table the previous step built. In every
' checklist, item 0 is "ALL" and means no filter; other items carry their code after a backtick.
Partial Public Class FrmIncentiveMasterS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' StrFilter is appended after every sub-select and after the final summary, so it must be a
    ''' condition fragment such as " and ProCode=..." that is valid in all of them. A non-blank
    ''' StrBranch is a condition fragment appended after "where isnull(Branch,0)&lt;&gt;0".
    ''' </summary>
    Private Sub StocksSolrera(ByVal StrFilter As String, ByVal SizeFilter As String, ByVal StrBranch As String)
        Dim Con As SqlClient.SqlConnection
        Dim cnt As Integer
        Dim i As Integer
        Dim StrSnoa As String = ""
        Dim StockType As String = ""
        Dim SqlCommonStraSolrera As String
        Dim StrFromDate As Date
        Dim StrDate As Date
        Dim tempStr As String = ""
        Dim NewTableName As String = ""
        Dim FirstDay As Boolean = False
        Dim MinusFound As Boolean = False
        ' Each used entry, from 0 to cnt, holds a "server.database.Dbo." prefix that the loop puts
        ' in front of the table names.
        Dim TableName() As String

        ' The range starts at this fixed early date so that the Between ranges below take in all
        ' stock movement up to the end date.
        StrFromDate = "31/Dec/2000"

        StrDate = Format(DateAdd(DateInterval.Day, -1, DtpToDate.Value), "dd/MMM/yyyy")
        ' The end date is the To picker's own value, and each Between below includes it.
        StrDate = Format(DtpToDate.Value, "dd/MMM/yyyy")

        StockType = "Rate"
        StrSnoa = ""
        If Trim(SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            StrSnoa = SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(StrSnoa) <> "" Then
                StrSnoa = SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & StrSnoa
                StrSnoa = StrSnoa & Mid(Trim(TRANDB), Len(Trim(TRANDB)) - 3) & ".Dbo."
            End If
        End If
        Con = New SqlClient.SqlConnection
        SqlCommonStraSolrera = ""

        Con.ConnectionString = TranStr
        Con.Open()
        Con.Dispose()

        cnt = 0
        ReDim TableName(100)
        ' The default of 2 makes the "ALL" case loop over the three prefixes set just below, at
        ' indexes 0 to 2.
        cnt = 2
        SqlCommonStraSolrera = ""
        If LstBranch.Items(0).Checked = True Then
            ' Mid(TRANDB, 6, 4) takes four characters starting at position 6, so "TRANS1234X"
            ' gives "1234" as the database suffix.
            TableName(1) = "[203.0.113.1].AKJA" & Mid(TRANDB, 6, 4) & ".Dbo."
            TableName(2) = "[203.0.113.2].ARJA" & Mid(TRANDB, 6, 4) & ".Dbo."
            TableName(0) = "[branch1.example].AIJA" & Mid(TRANDB, 6, 4) & ".Dbo."
        Else
            ' If nothing is checked, cnt stays 2 and the TableName entries stay Nothing, so the
            ' table names are used with no prefix.
            If LstBranch.CheckedItems.Count <= 0 Then
            Else
                ' Starting at -1 makes the first checked branch land at index 0, so cnt ends at
                ' the last filled index.
                cnt = -1
                For i = 1 To LstBranch.Items.Count - 1
                    If LstBranch.Items(i).Checked = True Then
                        cnt = cnt + 1
                        ' The number after the backtick picks the server: "Branch`3" gives 3.
                        ' Branch numbers 2, 3 and 4 map to prefixes; any other number still uses
                        ' up a slot but leaves it Nothing.
                        If Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1))) = 2 Then
                            TableName((cnt)) = "[branch1.example].AIJA" & Mid(TRANDB, 6, 4) & ".Dbo."
                        ElseIf Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1))) = 3 Then
                            TableName((cnt)) = "[203.0.113.1].AKJA" & Mid(TRANDB, 6, 4) & ".Dbo."
                        ElseIf Val(Trim(Mid(LstBranch.Items(i).Text, InStr(Trim(LstBranch.Items(i).Text), "`") + 1))) = 4 Then
                            TableName((cnt)) = "[203.0.113.2].ARJA" & Mid(TRANDB, 6, 4) & ".Dbo."
                        End If
                    End If
                Next
            End If
        End If

        ' Each branch adds five sub-selects. Only the first one, at i = 0, carries INTO, so the
        ' whole union creates the working table.
        For i = 0 To cnt

            StrSnoa = ""
            ' The " union all " joiner goes between branches and never before the first branch.
            If Trim(SqlCommonStraSolrera) <> "" Then SqlCommonStraSolrera = SqlCommonStraSolrera & " union all "
            '//solrera
            SqlCommonStraSolrera = SqlCommonStraSolrera & " Select 0 SNO,Null BType,Null Remarks,PlusDate RDate,'' De,TagNo TagID,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(StockType) & ",0)*isnull(Pieces,0) RateId,Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate IDate,Null LotNo,0 Rno,Procode,SubCode,Null TagType,SizeCode,Branch,CostCode,Null PictPath " & IIf(i = 0, " into " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " ", "") & " from " & TableName(i) & "Taged T where Plusdate Between '" & Format(StrFromDate, "dd/MMM/yyyy") & "' and '" & Format(StrDate, "dd/MMM/yyyy") & "' and (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(StrDate, "dd/MMM/yyyy") & "') "

            SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter

            '//solrera nont
            SqlCommonStraSolrera = SqlCommonStraSolrera & " union all Select 0 SNO,Null BType,Null Remarks,TranDate RDate,'' De,Null TagId,Null TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(StockType) & ",0)*isnull(Pieces,0) RateID,Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,TranDate IDate,Null LotNo,0 Rno,Procode,SubCode,Null TagType,Null SizeCode,Null Branch,CostCode,Null PictPath from " & TableName(i) & "NonTaged T where TranDate Between '" & Format(StrFromDate, "dd/MMM/yyyy") & "' and '" & Format(StrDate, "dd/MMM/yyyy") & "' and isnull(T.BillStatus,'')<>'C' and ReceIssue='R' "
            SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter

            '//solrera nont minus
            SqlCommonStraSolrera = SqlCommonStraSolrera & " union all Select 0 SNO,Null BType,Null Remarks,TranDate RDate,'' De,Null TagId,Null TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(StockType) & ",0))*-1 RateId,Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,TranDate IDate,Null LotNo,0 Rno,Procode,SubCode,Null TagType,Null SizeCode,Null Branch,CostCode,Null PictPath from " & TableName(i) & "NonTaged T where TranDate Between '" & Format(StrFromDate, "dd/MMM/yyyy") & "' and '" & Format(StrDate, "dd/MMM/yyyy") & "' and isnull(T.BillStatus,'')<>'C'  and ReceIssue='I' "
            SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter

            '//Solrera Ts N T
            SqlCommonStraSolrera = SqlCommonStraSolrera & " union all Select 0 SNO,Null BType,Null Remarks,(Select Max(PlusDate) from " & TableName(i) & "Taged where TagNo=T.TagNo) RDate,'' De,TagNo TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate MinusDate,Null LotNo,0 Rno,Procode,SubCode,Null TagType,SizeCode,Null Branch,CostCode,Null PictPath  from " & TableName(i) & "TagStone T where isnull(type,'')='T' and (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(StrDate, "dd/MMM/yyyy") & "') "
            SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter

            ' The group by folds many stone rows of one tag into one row. StrFilter goes before
            ' it, so it acts as a WHERE condition.
            SqlCommonStraSolrera = SqlCommonStraSolrera & " group by TagNo,T.TagNo,MinusDate,ProCode,SubCode,SizeCode,CostCode"

            ' This is the same zero-quantity row for each tag, taken from type 'D' stone rows.
            SqlCommonStraSolrera = SqlCommonStraSolrera & " union all Select 0 SNO,Null BType,Null Remarks,(Select Max(PlusDate) from " & TableName(i) & "Taged where TagNo=T.TagNo) RDate,'' De,TagNo TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,Null OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,Null OrderRepairNo,0 StnWt,0 DiaWt,MinusDate IDate,Null LotNo,0 Rno,Procode,SubCode,Null TagType,SizeCode,Null Branch,CostCode,Null PictPath  from " & TableName(i) & "TagStone T where isnull(Type,'')='D' and  (isnull(T.MinusDate,'')='' or Isnull(T.MinusDate,'')>'" & Format(StrDate, "dd/MMM/yyyy") & "') "
            SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter

            SqlCommonStraSolrera = SqlCommonStraSolrera & " group by TagNo,T.TagNo,MinusDate,ProCode,SubCode,SizeCode,CostCode"
        Next
        ' The table is cleared before the SELECT INTO runs, because SELECT INTO needs the target
        ' table not to exist.
        SKCLEAR("SKTAGCHPLUSS" & Trim(Node_ID), RepTranCon)
        SKCREATE(SqlCommonStraSolrera, TranCon)
        ' Branch is set again from CostCode: HO→1, TU→2, KV→3, RJ→4. Any other value, including
        ' NULL, becomes 1.
        SKCREATE("UpDate " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " Set Branch=(case when costcode='HO' then 1 when costcode='TU' then 2 when costcode='KV' then 3 when costcode='RJ' then 4 else 1 end)", TranCon)
        If Not Trim(StrBranch) = "" Then
            ' Rows that match StrBranch are marked '.', and all other rows are then deleted. Rows
            ' whose CostCode is NULL are not marked and do not satisfy CostCode<>'.', so they
            ' stay.
            SKCREATE("UpDate " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " Set CostCode='.' where isnull(Branch,0)<>0 " & StrBranch, TranCon)
            SKCREATE("delete from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " where CostCode<>'.' ", TranCon)
        End If

        ' With this set to True, every IIf below picks TagId grouping and the average-rate
        ' Remarks.
        MinusFound = True
        ' This sums the working table by tag type, size, branch, product, sub-product and tag.
        ' Remarks holds the value divided by pieces: RateID 1500 over 3 pieces gives "500.00", and
        ' it is NULL when the pieces sum to 0. The inner join drops rows whose ProCode is not in
        ' Product. The first step sets every row's SNO to 0 and De to '', so those two conditions
        ' keep all rows.
        SqlCommonStraSolrera = "Select 0 maker,0 DesignCode,0 StyleCode,0 ColourCode,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(MinusFound = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,Null PictPath,0 TagNo," & IIf(MinusFound = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(Node_ID) & " from " & RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(StrFromDate, "dd/MMM/yyyy") & "' and '" & Format(StrDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "
        SqlCommonStraSolrera = SqlCommonStraSolrera & StrFilter
        SqlCommonStraSolrera = SqlCommonStraSolrera & " group by T.TagType,T.SizeCode,T.branch,proname,subproname,t.procode,t.subcode " & IIf(MinusFound = True, ",T.TagId", "")
        ' The summary table is cleared before it is recreated, for the same SELECT INTO reason as
        ' the working table.
        SKCLEAR("SKTAGCHPLUSS1" & Trim(Node_ID), RepTranCon)
        SKCREATE(SqlCommonStraSolrera, TranCon)

    End Sub

    Private Sub TxtMaxPcs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMaxPcs.TextChanged, TxtMaxWt.TextChanged, TxtToWt.TextChanged

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMaxPcs.CheckedChanged

    End Sub

    Private Sub LstStockGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Enter
        ' This pairs with the Leave handler, which passes 0 instead of 1.
        BackColorSk(sender, 1)
    End Sub

    Private Sub LstStockGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LstStockGroup.KeyDown
        ' Enter builds metal and stock-group filters and reloads the product-group list from them.
        ' F1 reloads the stock-group list filtered by metal only.
        If e.KeyCode = Keys.Enter Then
            Dim str As String = ""
            Dim metst As String = ""
            Dim i As Integer
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                ' If nothing is checked, "ALL" is checked, so an untouched list means no filter.
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            With LstStockGroup
                If .Items.Count <= 0 Then
                    .Columns.Add("", 220, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                For i = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(metst) <> "" Then metst = metst & ","
                        ' The code after each backtick is quoted and joined with commas: "Gold`G1"
                        ' and "Silver`S1" give 'G1','S1'.
                        metst = metst & "'" & Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(metst) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Metal codes reach product groups through Metal → StockType → StockGroup, and
                ' only active stock groups count.
                metst = " and StockGroupCode in(Select StockGroupCode from StockGroup where isnull(Active,'')<>'N' and isnull(StockTypeCode,0) in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(metst) & ")))) "
            End If
            str = str & metst
            metst = ""
            If LstStockGroup.Items(0).Checked = True Then
            Else
                For i = 1 To LstStockGroup.Items.Count - 1
                    If LstStockGroup.Items(i).Checked = True Then
                        If Trim(metst) <> "" Then metst = metst & ","
                        metst = metst & "'" & Trim(Mid(LstStockGroup.Items(i).Text, InStr(Trim(LstStockGroup.Items(i).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(metst) = "" Then
                    MsgBox("Please Select Any Stock Group")
                    Exit Sub
                End If
                ' Checked stock groups narrow product groups further, in addition to the metal
                ' filter.
                metst = " and StockGroupCode in(" & Trim(metst) & ") "
            End If
            str = str & metst
            metst = ""
            ' The list is refilled with an "ALL" item and focus moves on to it.
            LstProductGroup = FillListView(LstProductGroup, 220, "select ProductGroup Name,ProductGroupcode Code from ProductGroup where isnull(active,'')<>'N' " & str & " order by Name", MainCon, "ALL")
            LstProductGroup.Focus()
        ElseIf e.KeyCode = Keys.F1 Then
            Dim str As String = ""
            Dim metst As String = ""
            Dim i As Integer
            With LstMetal
                If .Items.Count <= 0 Then
                    .Columns.Add("", 125, HorizontalAlignment.Left)
                    .Items.Add("ALL")
                End If
                If .CheckedItems.Count <= 0 Then .Items(0).Checked = True
            End With
            If LstMetal.Items(0).Checked = True Then
            Else
                For i = 1 To LstMetal.Items.Count - 1
                    If LstMetal.Items(i).Checked = True Then
                        If Trim(metst) <> "" Then metst = metst & ","
                        metst = metst & "'" & Trim(Mid(LstMetal.Items(i).Text, InStr(Trim(LstMetal.Items(i).Text), "`") + 1)) & "'"
                    End If
                Next
                If Trim(metst) = "" Then
                    MsgBox("Please Select Any Metal")
                    Exit Sub
                End If
                ' Here stock groups are filtered directly by their StockTypeCode, which belongs to
                ' the chosen metals.
                metst = " and stocktypecode in(select StockTypeCode from StockType where Metal_Code in(select Metal_Code from Metal where MetalCode in(" & Trim(metst) & "))) "
            End If
            str = metst
            LstStockGroup = FillListView(LstStockGroup, 550, "select StockGroup Name,StockGroupCode Code from StockGroup where isnull(active,'')<>'N' " & str & " order by Name", MainCon, "ALL")
            LstStockGroup.Focus()
        End If
    End Sub

    Private Sub LstStockGroup_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstStockGroup.Leave
        BackColorSk(sender, 0)
    End Sub


    Private Sub LstProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstProduct.Enter
        ' This uses the same focus-highlight call as the stock-group list.
        BackColorSk(sender, 1)
    End Sub


End Class
