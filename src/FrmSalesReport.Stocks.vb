' Builds a stock snapshot as of the date in DtpStockDate and stores it in two per-node report
' tables through conset. Stocks first turns the checked branches into an IN clause and decides
' whether a second pass over estimate-server tables is needed. For each pass it joins nine SELECTs
' with UNION ALL, covering tagged items, non-tagged items and their stone and diamond lines, and
' the first SELECT carries SELECT ... INTO SKTAGCHPLUSS<node>. Issue rows are negated, so sums
' give net stock. A second statement then totals that table per maker, product and subproduct into
' SKTAGCHPLUSS1<node>, so the two SKCLEAR/SKCREATE pairs must run in this order.
Imports System.Data.SqlClient
Partial Public Class FrmSalesReport
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Every filter comes straight from the form's controls, and the method has no parameters or
    ''' return value. The filter blocks are copied once per SELECT below. A new filter must be added
    ''' to each copy, and to the summary statement where it applies, or the union parts will
    ''' disagree about which rows they include.
    ''' </summary>
    Private Sub Stocks()
        Dim Cnt As Integer


        ' BrNameStr holds the branch condition that is appended to every SELECT below. It uses the
        ' alias T, which each FROM clause gives its table.
        Dim BrNameStr As String = ""
        Dim BrNameJoin As String = ""
        Dim sno As Integer = 0
        ' Walks every branch item. Cnt starts at sno, which is 0, so the first item is included.
        ' Unchecked items, and items whose code after the backtick is not a positive number, add
        ' nothing.
        For Cnt = sno To CboBranch.Items.Count - 1
            If CboBranch.Items.Item(Cnt).Checked = True Then
                ' Each item's text is read as a name, a backtick, then a numeric branch code, and
                ' Val reads the part after the backtick. Example: for "Main`3" InStr gives 5, Mid
                ' from 6 gives "3" and Val gives 3. With no backtick InStr returns 0, so Mid
                ' starts at 1 and Val reads the whole text, which for a plain name is 0, and the
                ' item is skipped.
                If Val(Trim(Mid(CboBranch.Items.Item(Cnt).Text, InStr(Trim(CboBranch.Items.Item(Cnt).Text), "`") + 1))) > 0 Then
                    If Trim(BrNameStr) = "" Then
                        ' The first accepted branch opens the IN list and later ones append with a
                        ' comma. With branches 3 and 7 checked, BrNameStr ends as " and T.branch
                        ' in(3,7) " once the parenthesis is closed below.
                        BrNameStr = " and T.branch in(" & Val(Trim(Mid(CboBranch.Items.Item(Cnt).Text, InStr(Trim(CboBranch.Items.Item(Cnt).Text), "`") + 1))) & ""
                        BrNameJoin = " and branch in(" & Val(Trim(Mid(CboBranch.Items.Item(Cnt).Text, InStr(Trim(CboBranch.Items.Item(Cnt).Text), "`") + 1))) & ""
                    Else
                        BrNameStr = BrNameStr & "," & Val(Trim(Mid(CboBranch.Items.Item(Cnt).Text, InStr(Trim(CboBranch.Items.Item(Cnt).Text), "`") + 1)))
                        BrNameJoin = BrNameJoin & "," & Val(Trim(Mid(CboBranch.Items.Item(Cnt).Text, InStr(Trim(CboBranch.Items.Item(Cnt).Text), "`") + 1)))

                    End If
                End If
            End If
        Next Cnt
        ' When no branch qualified there is no list to close, so an equality on a fixed branch
        ' number is used instead. This keeps the clause appended to every SELECT complete SQL
        ' rather than an empty IN().
        If Trim(BrNameStr) = "" Then
            BrNameStr = " and T.Branch=99999999999999 "
            BrNameJoin = " and Branch=99999999999999 "
        Else
            ' Closes the IN list. The Else branch runs only when at least one code was added, so
            ' the list is never empty here.
            BrNameStr = BrNameStr & ") "
            BrNameJoin = BrNameJoin & ") "
        End If

        Dim StrMetal As String = "", aString As String = "", PureString As String = "", OtherSTr As String = ""
        Dim Selcmd As String = "", NewSts As Boolean = False
        Dim PlusDateStr As Boolean = False, flag As Boolean = False
        ' FromDate is a fixed lower bound, so every RDate range below runs from that day up to the
        ' stock date. The result is a cumulative position as of the stock date, not movement
        ' within a period.
        Dim FromDate As Date = "31/Dec/2000", ToDate As Date


        ' Formatting the picker value and assigning the string back to a Date keeps only the day
        ' and drops the time. The same day string is used in every RDate and IDate comparison
        ' below.
        ToDate = Format(DtpStockDate.Value, "dd/MMM/yyyy")

        PureString = ""
        While Trim(PureString) <> ""
            If Trim(OtherSTr) <> "" Then OtherSTr = OtherSTr & ","
            If InStr(Trim(PureString), ",") > 0 Then
                OtherSTr = OtherSTr & "'" & Mid(Trim(PureString), 1, InStr(Trim(PureString), ",") - 1) & "'"
                PureString = Mid(Trim(PureString), InStr(Trim(PureString), ",") + 1)
            Else
                OtherSTr = OtherSTr & "'" & Trim(PureString) & "'"
                PureString = ""
            End If
        End While

        ' aString names the rate column that each item SELECT multiplies by Pieces to fill RateId.
        ' Example: a rate of 500 on 3 pieces gives 1500. Changing this string changes the column
        ' read in all item SELECTs at once.
        aString = "RateID"
        LblHelp.Text = ""
        Dim EST, ProdCode As String
        EST = ""
        ' EST stays empty unless both the ESTIMATESERVER and ESTIMATECODE parameter rows, read
        ' through SKPARAMCONTROL, have text. Only then is a second pass over estimate tables added
        ' below.
        If Trim(conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText")) <> "" Then
            EST = conset.SKPARAMCONTROL("ESTIMATECODE", "ParamText")
            If Trim(EST) <> "" Then
                EST = conset.SKPARAMCONTROL("ESTIMATESERVER", "ParamText") & "." & EST
                ' The prefix is the server, a dot, the estimate code, the last four characters of
                ' TRANDB, then ".Dbo.", so a table name can be appended directly. Mid with start
                ' Len-3 returns exactly the last four characters. Example: server SRV, code EST
                ' and a TRANDB ending in 0001 give "SRV.EST0001.Dbo.", and Taged becomes
                ' SRV.EST0001.Dbo.Taged.
                EST = EST & Mid(Trim(conset.TRANDB), Len(Trim(conset.TRANDB)) - 3) & ".Dbo."
            End If

        End If

        ' sno1 collects the entire first SQL statement across both passes. After that statement
        ' has run, it is reused for the summary statement.
        Dim sno1 As String = ""

        Dim Count, EstCount As Integer
        Count = 0
        ' TagArr holds the table prefix for each pass. Index 0 is left empty so the local tables
        ' are read, and index 1 holds the estimate prefix. No other index is used, because Count
        ' is at most 1.
        Dim TagArr(100), EstCode As String
        Count = 0
        ' Count is the last pass index: 0 gives a single pass over local tables, and 1 adds the
        ' estimate pass.
        If Trim(EST) <> "" Then Count = 1
        sno1 = ""
        ' Each pass appends its nine SELECTs to the same sno1 string, so the loop builds one
        ' statement instead of running one per pass.
        For EstCount = 0 To Count
            TagArr(EstCount) = ""
            If EstCount = 1 Then TagArr(EstCount) = EST
            ' Passes are joined with UNION ALL, so a row found in both the local and estimate
            ' tables is counted twice rather than merged.
            If Trim(sno1) <> "" Then
                sno1 = sno1 & " union all "
            End If
            ' The first SELECT reads tags still in stock: not flagged De='Y', received by the
            ' stock date, and either never issued (empty IDate) or issued after that date. Only
            ' pass 0 carries the INTO clause. In SQL Server an INTO on the first SELECT of a UNION
            ' ALL receives the whole union, so every later part, including the estimate pass,
            ' lands in SKTAGCHPLUSS<node>. All nine SELECTs must keep this column list, order and
            ' count, because UNION ALL matches columns by position.
            sno1 = sno1 & " Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(aString) & ",0)*isnull(Pieces,0) RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath " & IIf(EstCount = 0, " into " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(conset.Node_ID) & " ", "") & " from " & TagArr(EstCount) & "Taged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            ' The metal filter applies only when the text contains a backtick. The part after it
            ' is compared as a quoted string with single quotes doubled, and it is matched through
            ' Product's Metal column by product code.
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                ' Product, subproduct, size and tag-type filters apply only when Val of the text
                ' after the backtick is positive, so a blank or non-numeric entry adds no
                ' condition. The number is written into the SQL as a literal. Example: "Ring`12"
                ' adds " and t.Procode=12".
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If


            If Trim(CboSize.Text) <> "" Then
                ' SizeCode is wrapped in isnull. Because the chosen size must be positive, rows
                ' with a null SizeCode never match once a size is chosen.
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then


                    ' For the five company codes listed here, the tag type is taken from the
                    ' SubProduct master, keeping every subcode whose TagType matches. For any
                    ' other company, the row's own TagType column is compared. The same choice is
                    ' repeated in every SELECT and in the summary statement.
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            ' Unlike the numeric filters, the stock group applies whenever a backtick is present,
            ' even if the code after it is not a number. In that case Val gives 0 and
            ' StockGroupCode=0 is searched.
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    ' The stock group is resolved through three master tables: SubProduct to
                    ' Product by ProCode, Product to ProductGroup by ProductGroupCode, and
                    ' ProductGroup by StockGroupCode. A row is kept when its SubCode belongs to
                    ' that group.
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            ' The branch condition ends each WHERE clause. In the stone SELECTs it must stay ahead
            ' of the GROUP BY that closes the part.
            sno1 = sno1 & BrNameStr
            ' Non-tagged receipts (RecIss='R') are added with positive quantities. Unlike Taged,
            ' no IDate test applies here, and Remarks is Null. In the estimate pass, rows flagged
            ' BckUp='Y' are also left out.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,Pieces,GrsWeight,NetWeight,LessWeight,isnull(" & Trim(aString) & ",0)*isnull(Pieces,0) RateID,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TagArr(EstCount) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & " and RecIss='R' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If

            ' The filters from here on repeat the Taged part word for word, applied to NonTaged
            ' rows.
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' Non-tagged issues (RecIss='I') have pieces, weights and rate value multiplied by -1,
            ' so summing a product's rows gives receipts minus issues. Example: 10 pieces received
            ' and 4 issued sum to 6, and 25.5 g received with 10 g issued sum to 15.5 g.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,isnull(Pieces,0)*-1 Pieces,ISNULL(GrsWeight,0)*-1 GrsWeight,isnull(NetWeight,0)*-1 NetWeight,isnull(LessWeight,0)*-1 LessWeight,(isnull(Pieces,0)*isnull(" & Trim(aString) & ",0))*-1 RateId,OpenCloseSet,0 StnWtCt,0 DiaWtCt,0 StnWtGm,0 DiaWtGm,0 StonePcs,0 DiamondPcs,0 StoneAmt,0 DiamondAmt,OrderRepairNo,0 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TagArr(EstCount) & "NonTaged T where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' Stone lines of tags (DiaStone='T') are summed per tag into the stone columns only.
            ' The item piece, weight and rate columns are 0, so stones never add to item totals.
            ' The same in-stock IDate test as Taged applies.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TagArr(EstCount) & "TagStone T where isnull(DiaStone,'')='T' and Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then

                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' The GROUP BY lists every column that is not summed, including Remarks, because this
            ' SELECT reads Remarks from the table. It must follow every filter, since it ends this
            ' part of the union.
            sno1 = sno1 & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Diamond lines of tags (DiaStone='D') fill the diamond columns and leave the stone
            ' columns 0, so no single SELECT mixes stones and diamonds.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TagArr(EstCount) & "TagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  and (isnull(T.IDate,'')='' or Isnull(T.IDate,'')>'" & Format(ToDate, "dd/MMM/yyyy") & "') "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If

                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' Same grouping as the tag stone part, closing the tag diamond SELECT.
            sno1 = sno1 & " group by isnull(T.Maker,0),BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath,Remarks"
            ' Non-tagged stone receipts (DiaStone='T', RecIss='R') add to the stone columns.
            ' Remarks is Null here, so the GROUP BY after this part leaves Remarks out.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0)) StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0)) StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0)) StonePcs,0 DiamondPcs,sum(isnull(Amount,0)) StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0)) StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TagArr(EstCount) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If

            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' Grouping without Remarks matches the Null Remarks selected in this part.
            sno1 = sno1 & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Non-tagged diamond receipts fill the diamond columns with positive sums, with the
            ' same BckUp exclusion in the estimate pass.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0)) DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0)) DiaWtGm,0 StonePcs,sum(isnull(Pieces,0)) DiamondPcs,0 StoneAmt,sum(isnull(Amount,0)) DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0)) DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TagArr(EstCount) & "NonTagStone T where isnull(DiaStone,'')='D' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='R' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If

            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            sno1 = sno1 & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"

            ' Non-tagged stone issues negate every summed stone value, so they offset the stone
            ' receipts above when the summary adds the rows together.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,sum(isnull(DiaStnWtCt,0))*-1 StnWtCt,0 DiaWtCt,sum(isnull(DiaStnWtGm,0))*-1 StnWtGm,0 DiaWtGm,sum(isnull(Pieces,0))*-1 StonePcs,0 DiamondPcs,sum(isnull(Amount,0))*-1 StoneAmt,0 DiamondAmt,OrderRepairNo,sum(isnull(DiaStnWt,0))*-1 StnWt,0 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath  from " & TagArr(EstCount) & "NonTagStone T where isnull(DiaStone,'')='T' and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "   and RecIss='I' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            sno1 = sno1 & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
            ' Non-tagged diamond issues are negated the same way and form the last part of the
            ' union for this pass.
            sno1 = sno1 & " union all Select isnull(T.Maker,0) Maker,0 SNO,BType,Null Remarks,RDate,De,TagId,T.TagNo,0 Pieces,0 GrsWeight,0 NetWeight,0 LessWeight,0 RateId,OpenCloseSet,0 StnWtCt,sum(isnull(DiaStnWtCt,0))*-1 DiaWtCt,0 StnWtGm,sum(isnull(DiaStnWtGm,0))*-1 DiaWtGm,0 StonePcs,sum(isnull(Pieces,0))*-1 DiamondPcs,0 StoneAmt,sum(isnull(Amount,0))*-1 DiamondAmt,OrderRepairNo,0 StnWt,sum(isnull(DiaStnWt,0))*-1 DiaWt,IDate,LotNo,0 Rno,Procode,SubCode,TagType,SizeCode,Branch,PictPath from " & TagArr(EstCount) & "NonTagStone T where isnull(DiaStone,'')='D'  and  Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y'  " & IIf(EstCount > 0, " AND ISNULL(T.BckUp,'')<>'Y' ", "") & "  and RecIss='I' "
            If NewSts = True Then sno1 = sno1 & " and isnull(T.AllowRateDisc,'')='Y' "
            If Trim(cboMetal.Text) <> "" Then
                If InStr(Trim(cboMetal.Text), "`") > 0 Then
                    sno1 = sno1 & " and t.Procode in(select Procode from " & conset.MAINDB & ".Dbo.Product where Metal='" & Replace(Trim(Mid(cboMetal.Text, InStr(Trim(cboMetal.Text), "`") + 1)), "'", "''") & "')"
                End If
            End If
            If Trim(CboProName.Text) <> "" Then
                If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSubProName.Text) <> "" Then
                If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboSize.Text) <> "" Then
                If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                    sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
                End If
            End If
            If Trim(CboTagType.Text) <> "" Then
                If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                    If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                        sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                    Else
                        sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                    End If
                End If
            End If
            If Trim(CboStockGroup.Text) <> "" Then
                If InStr(Trim(CboStockGroup.Text), "`") > 0 Then
                    sno1 = sno1 & " and T.SubCode in(select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where ProCode in(Select Procode from " & conset.MAINDB & ".Dbo.Product where ProductGroupCode in(select Productgroupcode from " & conset.MAINDB & ".Dbo.ProductGroup where StockGroupCode=" & Val(Trim(Mid(CboStockGroup.Text, InStr(Trim(CboStockGroup.Text), "`") + 1))) & "))) "
                End If
            End If
            sno1 = sno1 & BrNameStr
            ' Each pass ends with a GROUP BY and no trailing UNION ALL. The next pass adds its own
            ' separator at the top of the loop.
            sno1 = sno1 & " group by isnull(T.Maker,0) ,BType,RDate,De,TagId,T.TagNo,OpenCloseSet,OrderRepairNo,IDate,LotNo,ProCode,SubCode,TagType,SizeCode,Branch,PictPath"
        Next EstCount
        ' SKCLEAR is given the per-node table name and the report connection before SKCREATE runs
        ' the assembled statement on the transaction connection. A SELECT ... INTO fails if its
        ' target table already exists.
        Call conset.SKCLEAR("SKTAGCHPLUSS" & Trim(conset.Node_ID), conset.RepTranCon)
        Call conset.SKCREATE(sno1, conset.TranCon)

        ' Totals the snapshot per maker, product and subproduct into SKTAGCHPLUSS1<node>, so it
        ' needs the table built above. Product is inner-joined, which drops rows whose ProCode is
        ' not in Product. SubProduct is left-joined, so a missing subproduct only leaves
        ' SubProName null. Weights are rounded to three decimals and the rate total is cast to
        ' two. Because issue rows were stored negated, these sums are net stock.
        sno1 = "Select isnull(T.Maker,0) Maker,0 Sno,P.ProName,S.SubProName,Null PlusDate," & IIf(PlusDateStr = True, " T.TagId", " Null") & " TagId,sum(T.Pieces) Pieces,sum(T.GrsWeight) GrsWeight,sum(T.NetWeight) NetWeight,sum(T.LessWeight) LessWeight,cast(sum(T.RateID) as decimal(15,2)) RateID,Null OpenCloseSet,cast(round(isnull(sum(T.StnWtCt),0),3) as Decimal(15,3)) StnWtCt,cast(round(isnull(sum(T.DiaWtCt),0),3) as Decimal(15,3)) DiaWtCt,cast(round(isnull(sum(T.StnWtGm),0),3) as Decimal(15,3)) StnWtGm,cast(round(isnull(sum(T.DiaWtGm),0),3) as Decimal(15,3)) DiaWtGm,sum(T.StonePcs) StonePcs,sum(T.DiamondPcs) diamondpcs,sum(T.StoneAmt)StoneAmt,sum(T.DiamondAmt)DiamondAmt,Null OrderRepairNo,cast(round(isnull(sum(T.StnWt),0),3) as Decimal(15,3)) StnWt,cast(round(isnull(sum(T.DiaWt),0),3) as Decimal(15,3)) DiaWt,Null MinusDate,Null LotNo,T.ProCode,T.SubCode,Null TagType,Null SizeCode,Null Branch,Null PictPath,0 TagNo," & IIf(PlusDateStr = True, " cast((case when isnull(sum(T.Pieces),0)<>0 then cast(round(isnull(sum(T.RateID),0)/isnull(sum(T.Pieces),0),2) as decimal(15,2)) end) as varchar(100))", " Null") & " Remarks into " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS1" & Trim(conset.Node_ID) & " from " & conset.RepTranDB & ".Dbo.SKTAGCHPLUSS" & Trim(conset.Node_ID) & " T inner join " & conset.MAINDB & ".DBO.Product P on P.Procode=T.Procode left Outer Join " & conset.MAINDB & ".DBO.SubProduct S on S.Procode=T.Procode and S.Subcode=T.Subcode where Rdate Between '" & Format(FromDate, "dd/MMM/yyyy") & "' and '" & Format(ToDate, "dd/MMM/yyyy") & "' and isnull(T.De,'')<>'Y' AND ISNULL(T.SNO,0)<>1 "

        ' These repeat the product, subproduct, size and tag-type filters of the first statement.
        ' The metal and stock-group filters are not repeated, since the source table already holds
        ' only rows that passed them.
        If Trim(CboProName.Text) <> "" Then
            If Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) > 0 Then
                sno1 = sno1 & " and t.Procode=" & Val(Trim(Mid(CboProName.Text, InStr(Trim(CboProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSubProName.Text) <> "" Then
            If Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) > 0 Then
                sno1 = sno1 & " and t.SubCode=" & Val(Trim(Mid(CboSubProName.Text, InStr(Trim(CboSubProName.Text), "`") + 1))) & ""
            End If
        End If
        If Trim(CboSize.Text) <> "" Then
            If Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) > 0 Then
                sno1 = sno1 & " and isnull(t.SizeCode,0)=" & Val(Trim(Mid(CboSize.Text, InStr(Trim(CboSize.Text), "`") + 1))) & ""
            End If
        End If
        ' The tag-type rule here follows the same company-code split as in the first statement, so
        ' both tables select the same subcodes.
        If Trim(CboTagType.Text) <> "" Then
            If Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) > 0 Then
                If UCase(Trim(conset.compcode)) = "SRR95" Or UCase(Trim(conset.compcode)) = "SRR96" Or UCase(Trim(conset.compcode)) = "SRR97" Or UCase(Trim(conset.compcode)) = "SRRAJ" Or UCase(Trim(conset.compcode)) = "SRRAS" Then
                    sno1 = sno1 & " and t.SubCode in(Select SubCode from " & conset.MAINDB & ".Dbo.SubProduct where isnull(TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ")"
                Else
                    sno1 = sno1 & " and isnull(t.TagType,0)=" & Val(Trim(Mid(CboTagType.Text, InStr(Trim(CboTagType.Text), "`") + 1))) & ""
                End If
            End If
        End If
        ' The branch condition is reused unchanged. Its alias T here refers to the first report
        ' table, which carries the Branch column.
        sno1 = sno1 & BrNameStr
        ' Grouping on the names as well as the codes keeps one row per maker, product and
        ' subproduct.
        sno1 = sno1 & " group by isnull(T.Maker,0),proname,subproname,t.procode,t.subcode " & IIf(PlusDateStr = True, ",T.TagId", "") & ""
        ' Same clear-then-create order as above, this time for the summary table.
        Call conset.SKCLEAR("SKTAGCHPLUSS1" & Trim(conset.Node_ID), conset.RepTranCon)
        Call conset.SKCREATE(sno1, conset.TranCon)
    End Sub
End Class
