' Builds and shows a stock view of tags for the form's filters when the View button is clicked.
' First, one SELECT INTO gathers rows into a per-node work table in the report database. Those
' rows are Taged records plus per-tag stone and diamond sums from TagStone, each taken only where
' De is not 'Y' and IDate is empty, with the same filters repeated in all three union parts. The
' work table is then queried again, either as subproduct, product and grand-total rows only, or as
' per-tag rows with those totals placed between them. The result is bound to the MSF grid, whose
' rows are coloured by their Sno level, and DataFind is set once the grid is filled.
Imports System.IO.Ports
Partial Public Class FrmTagedScan

    Private Sub CmdView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdView.Click
        ' Puts the view frame at the form's origin at a fixed size, and repaints it now, before
        ' the queries below hold the UI thread.
        With FrameView
            .Visible = True
            .Width = 1007
            .Height = 661
            .Top = 0
            .Left = 0
            .Refresh()
        End With
        Dim SqlStr, SqlStr1, SqlStr2, SqlStr3 As String
        SqlStr = ""
        ' First union part: one row per Taged record, with every stone and diamond column set to 0
        ' for the TagStone parts to fill. The INTO on this first SELECT creates the table from the
        ' whole UNION ALL, so all three parts must keep these same 29 columns in the same order
        ' with compatible types.
        SqlStr = "Select RDate,De,TagId,Pieces,GrsWeight,NetWeight,LessWeight,RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath into " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " from Taged T where isnull(T.De,'')<>'Y' and isnull(T.IDate,'')='' "
        ' The metal filter is added only when a value other than ALL is picked and the text holds
        ' a backtick. The code from SKPickCode has its single quotes doubled so it stays one SQL
        ' string literal.
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                SqlStr = SqlStr & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')"
            End If
        End If

        ' The numeric code after the backtick is used, e.g. "Gold Ring`45" gives InStr 10, Mid
        ' from 11 is "45", Val is 45, and the filter becomes "isnull(t.Procode,0)= 45". An empty
        ' box, ALL or any text without a number gives Val 0, so the filter is skipped.
        If Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.Procode,0)= " & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.subcode,0)= " & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.branch,0)= " & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        ' Narrows to subcodes reachable from the stock group through ProductGroup, Product and
        ' SubProduct, added only when the box text holds a backtick.
        If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
            SqlStr = SqlStr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
        End If
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                SqlStr = SqlStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If

        ' Tray filter: with the scanned option and a tray number, only that tray is kept; with no
        ' number, any non-zero tray is kept; the unscanned option keeps tray 0 only; with neither
        ' checked, no tray filter is added.
        If RadioScan.Checked = True Then
            If Val(TxtTrayNo.Text) > 0 Then
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)= " & Val(TxtTrayNo.Text) & ""
            Else
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)<>0 "
            End If
        ElseIf RadioWoScan.Checked = True Then
            SqlStr = SqlStr & " and isnull(t.TrayNo,0)=0 "
        End If

        ' Second part: TagStone lines marked 'T' are summed per tag into the stone columns
        ' (carats, grams, pieces, amount, weight). Tag-level pieces and weights are 0 here so the
        ' later per-tag sums do not count them twice.
        SqlStr = SqlStr & " union all Select RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T where isnull(DiaStone,'')='T' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
        ' These filters repeat those on the Taged part exactly; a change to any filter has to be
        ' made in all three parts, or the stone and diamond sums will cover different tags than
        ' the Taged rows.
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                SqlStr = SqlStr & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')"
            End If
        End If

        If Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.Procode,0)= " & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.subcode,0)= " & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.branch,0)= " & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
            SqlStr = SqlStr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
        End If
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                SqlStr = SqlStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If

        If RadioScan.Checked = True Then
            If Val(TxtTrayNo.Text) > 0 Then
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)= " & Val(TxtTrayNo.Text) & ""
            Else
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)<>0 "
            End If
        ElseIf RadioWoScan.Checked = True Then
            SqlStr = SqlStr & " and isnull(t.TrayNo,0)=0 "
        End If
        ' Groups on every column that is not summed, so the many stone lines of one tag collapse
        ' into one row.
        SqlStr = SqlStr & " group by RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

        ' Third part: same as the stone part but for lines marked 'D', filling the diamond columns
        ' instead and leaving the stone columns at 0.
        SqlStr = SqlStr & " union all Select RDate,De,TagId,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from TagStone T where isnull(DiaStone,'')='D' and isnull(T.De,'')<>'Y'  and isnull(T.IDate,'')='' "
        If Trim(cboMetal.Text) <> "" And Trim(cboMetal.Text) <> "ALL" Then
            If InStr(Trim(cboMetal.Text), "`") > 0 Then
                SqlStr = SqlStr & " and t.Procode in(select Procode from " & MAINDB & ".Dbo.Product where Metal='" & Replace(SKPickCode(cboMetal.Text), "'", "''") & "')"
            End If
        End If

        If Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.Procode,0)= " & Val(Trim(Mid(CboProductSubGroup.Text, InStr(Trim(CboProductSubGroup.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.subcode,0)= " & Val(Trim(Mid(CboProduct.Text, InStr(Trim(CboProduct.Text), "`") + 1)))
        End If
        If Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1))) > 0 Then
            SqlStr = SqlStr & " and isnull(t.branch,0)= " & Val(Trim(Mid(CboBranch.Text, InStr(Trim(CboBranch.Text), "`") + 1)))
        End If
        If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
            SqlStr = SqlStr & " and T.SubCode in(Select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
        End If
        If Trim(CboProductGroup.Text) <> "" Then
            If InStr(Trim(CboProductGroup.Text), "`") > 0 Then
                SqlStr = SqlStr & " and T.SubCode in(select SubCode from " & MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & MAINDB & ".Dbo.Product where ProductGroupCode=" & Val(Trim(Mid(CboProductGroup.Text, InStr(Trim(CboProductGroup.Text), "`") + 1))) & ")) "
            End If
        End If

        If RadioScan.Checked = True Then
            If Val(TxtTrayNo.Text) > 0 Then
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)= " & Val(TxtTrayNo.Text) & ""
            Else
                SqlStr = SqlStr & " and isnull(t.TrayNo,0)<>0 "
            End If
        ElseIf RadioWoScan.Checked = True Then
            SqlStr = SqlStr & " and isnull(t.TrayNo,0)=0 "
        End If
        ' Same grouping as the stone part, giving at most one diamond row per tag.
        SqlStr = SqlStr & " group by RDate,De,TagId,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

        ' The work table name carries Node_ID, so each node fills its own table. The clear call
        ' runs before the create because SELECT INTO fails when the target table already exists.
        SKCLEAR("SKTAGPLUSA" & Trim(Node_ID), RepTranCon)
        SKCREATE(SqlStr, TranCon)

        ' Summary mode shows total rows only; detail mode, in the Else branch, shows each tag with
        ' the same totals placed between them.
        If ChkSummary.Checked = True Then

            SqlStr = SqlStr & " union all"

            ' Sno 1 rows: one per product and subproduct pair, with SubProName holding the
            ' subproduct's name.
            SqlStr1 = " Select 1 Sno,Null ProName,SubProName SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,T.ProCode,T.SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath"
            ' The inner join drops work rows whose Procode has no Product. The left join keeps
            ' rows without a SubProduct match, leaving SubProName null for them.
            SqlStr2 = " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                    & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                    & " where isnull(T.De,'')<>'Y'"
            SqlStr3 = " group by SubProName,T.ProCode,T.SubCode"
            SqlStr = SqlStr1 & SqlStr2 & SqlStr3

            ' Sno 2 rows: one per product, with its name put in the SubProName column. The large
            ' SubCode makes each product row sort after all of that product's subproduct rows.
            SqlStr = SqlStr & " union all Select 2 Sno,Null ProName,ProName SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,T.ProCode,999999999999 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath"
            SqlStr2 = " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                    & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                    & " where isnull(T.De,'')<>'Y'"
            SqlStr3 = " group by ProName,T.ProCode"
            SqlStr = SqlStr & SqlStr2 & SqlStr3

            ' Sno 99 row: an aggregate without GROUP BY always yields exactly one row, even when
            ' the table is empty. Its very large ProCode puts this grand total after every
            ' product.
            SqlStr = SqlStr & " union all" & " Select 99 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,99999999999999999 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath"
            SqlStr2 = " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                    & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                    & " where isnull(T.De,'')<>'Y' "
            SqlStr = SqlStr & SqlStr2
            ' Worked order: product 5 with subcodes 1 and 3 sorts as (5,1,Sno 1), (5,3,Sno 1),
            ' (5,999999999999,Sno 2), and the total row comes last.
            SqlStr = SqlStr & " Order By ProCode,SubCode,Sno"

        Else
            ' Sno 0 detail rows: grouping by tag merges the up to three work rows per tag (Taged,
            ' stone, diamond) into one. For example, a Taged row with 1 piece and a stone row with
            ' 0.5 ct give one row with both values. Style 103 formats the dates as dd/mm/yyyy, and
            ' SizeName is looked up per row.
            SqlStr = "Select 0 Sno,P.ProName,S.SubProName,convert(varchar, Rdate, 103) PlusDate,T.TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,sum(T.RateID) RateID,T.OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,T.OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,convert(varchar, Idate, 103) MinusDate,T.LotNo,T.ProCode,T.SubCode,T.TagType,T.SizeCode,T.Branch,T.PictPath,(Select top 1 SizeName from " & MAINDB & ".Dbo.SizeMaster where SizeCode=T.SizeCode) SizeName" _
                    & " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                    & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                    & " where isnull(T.De,'')<>'Y' "
            SqlStr = SqlStr & " group by proname,subproname,rdate,tagid,opencloseset,orderrepairno,idate,lotno,t.procode,t.subcode,t.tagtype,t.sizecode,t.branch,t.pictpath "

            ' Sno 1 subtotal per subproduct. The trailing Null SizeName keeps this part's column
            ' count equal to the detail part's, which has the extra SizeName column.
            SqlStr = SqlStr & " union all Select 1 Sno,Null ProName,'SubProduct Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,T.ProCode,T.SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,Null SizeName" _
                                & " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                                & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                                & " where isnull(T.De,'')<>'Y'" _
                                & " group by SubProName,T.ProCode,T.SubCode"

            ' Sno 2 subtotal per product, given the same large SubCode as in summary mode so it
            ' sorts after its subproducts' rows.
            SqlStr = SqlStr & " union all Select 2 Sno,Null ProName,'Product Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,T.ProCode,999999999999 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,Null SizeName" _
                      & " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                      & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                      & " where isnull(T.De,'')<>'Y'" _
                      & " group by ProName,T.ProCode"

            ' Grand-total row, built as in summary mode but with the extra Null SizeName column.
            SqlStr = SqlStr & " union all" & " Select 99 Sno,'' ProName,'Total' SubProName,Null PlusDate,'' TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight),sum(T.NetWeight),sum(T.LessWeight),sum(T.RateID),'' OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs),sum(T.DiamondPcs),sum(T.StoneAmt),sum(T.DiamondAmt),'' OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,0 LotNo,99999999999999999 ProCode,0 SubCode,0 TagType,0 SizeCode,0 Branch,'' PictPath,Null SizeName" _
                      & " from " & RepTranDB & ".Dbo.SKTAGPLUSA" & Trim(Node_ID) & " T inner join " & MAINDB & ".DBO.Product P on P.Procode=T.Procode" _
                      & " left Outer Join " & MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode" _
                      & " where isnull(T.De,'')<>'Y' "
            ' Detail rows share ProCode and SubCode with their subtotal, so sorting on Sno puts
            ' the tags (0) before the subproduct total (1).
            SqlStr = SqlStr & " Order By ProCode,SubCode,Sno"
        End If

        ' The connection is never opened here; the data adapter's Fill opens a closed connection
        ' itself and closes it again.
        Dim CN As SqlClient.SqlConnection
        Dim DA As SqlClient.SqlDataAdapter
        Dim DS As DataSet
        CN = New SqlClient.SqlConnection
        CN.ConnectionString = TranStr
        DA = New SqlClient.SqlDataAdapter(SqlStr, CN)
        DS = New DataSet
        ' The DataTable is named with Node_ID, and the same name is used below to bind it.
        DA.Fill(DS, "SKTagedPlusA" & Node_ID)
        With MSF
            ' Clearing DataSource first drops the previous binding, so the grid rebuilds its
            ' columns from the new table.
            .DataSource = Nothing
            .DataSource = DS.Tables("SKTagedPlusA" & Node_ID)
            ' Column 0 is Sno; a width of 0 hides it while keeping it readable for the colouring
            ' loop below.
            .Cols(0).Width = 0
            .Cols(1).Width = 150
            .Cols(2).Width = 225
            .Cols(4).Width = 50
            .Cols(5).Width = 75
            .Cols(6).Width = 75
            .Cols(7).Width = 50
            .Cols(8).Width = 75
            .Cols(9).Width = 25
            .Cols(10).Width = 50
            .Cols(11).Width = 50
            Dim Sty1 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Sty2 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Sty3 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Dim Sty4 As C1.Win.C1FlexGrid.CellStyle = Nothing
            Sty3 = Nothing
            ' Named cell styles are created here and applied by row level below.
            Sty3 = .Styles.Add("Yellow")
            Sty3.BackColor = Color.Yellow

            Sty1 = Nothing
            Sty1 = .Styles.Add("cyan")
            Sty1.BackColor = Color.Cyan

            Sty2 = Nothing
            Sty2 = .Styles.Add("Green")
            Sty2.BackColor = Color.LightGreen

            Sty4 = Nothing
            Sty4 = .Styles.Add("Pink")
            Sty4.BackColor = Color.LightPink

            ' Starts at row 1 so the header row is skipped.
            For J As Integer = 1 To .Rows.Count - 1
                ' Appending "" turns a null cell into a string, so Val gives 0 and the row stays
                ' unstyled. Subproduct totals turn yellow only in detail mode; in summary mode
                ' they are the plainest rows, so they keep the default look.
                If Val(.Item(J, "Sno") & "") = 1 And ChkSummary.Checked = False Then
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(J, I, Sty3)
                    Next
                ElseIf Val(.Item(J, "Sno") & "") = 2 Then
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(J, I, Sty4)
                    Next
                ElseIf Val(.Item(J, "Sno") & "") = 99 Then
                    For I As Integer = 0 To .Cols.Count - 1
                        .SetCellStyle(J, I, Sty1)
                    Next
                End If
            Next
            ' Repaints the grid with the new styles and moves focus to it for keyboard browsing.
            .Refresh()
            .Focus()
        End With
        ' DataFind is set only after the work table is built and the grid is filled.
        DataFind = True
    End Sub

End Class
